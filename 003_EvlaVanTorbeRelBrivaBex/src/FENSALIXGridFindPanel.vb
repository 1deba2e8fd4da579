' Provides a search bar for a Janus GridEX with a match-kind combo, a column combo and a search
' text box. SetupFindPanel must run first: it stores the grid, builds the two combos' layouts
' once, fills the column combo from the grid's searchable columns and focuses the text box.
' Callers then read ColumnName, ComparisonMethod and TextToSearchFor, and call ValidateInput
' before searching. Any edit to the text, match kind or column raises FindParamatersChanged
' through OnFindParametersChanged, and pressing Enter in the text box raises EnterPressed.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Microsoft

Public Class FENSALIXGridFindPanel
    Inherits CCCbaseSystemUserControl

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
    End Sub

    ReadOnly Property SuggestedHeight() As Integer
        Get
            ' Adds a 4 pixel margin to the column combo's height, so a 21 pixel combo gives a
            ' panel height of 25.
            Return cboFindColumn.Height + 4
        End Get
    End Property

    Public Overloads Sub SetupFindPanel(ByVal Grid As Janus.Windows.GridEX.GridEX)
        ' The grid must be stored before AddColumnsToFindPanel runs, because that method reads its
        ' root table columns.
        m_DataGrid = Grid

        EnsureFindPanelIsInitialised()
        AddColumnsToFindPanel()
        txtFindText.Select()
    End Sub

    Public Sub EnsureFindPanelIsInitialised()

        ' The guard lets this run from every SetupFindPanel call while building the combo layouts
        ' only once; a second pass would add the match kinds and columns again.
        If Not m_blnInitialised Then
            ' Setup cboMatchKind
            cboMatchKind.DropDownList.Columns.Clear()
            Dim objColumn As New Janus.Windows.GridEX.GridEXColumn("Description")
            cboMatchKind.DropDownList.Columns.Add(objColumn)
            cboMatchKind.DropDownList.BoundMode = Janus.Windows.GridEX.BoundMode.Unbound
            cboMatchKind.DropDownList.AddItem("Contains")       ' These two lines of code effectively 
            cboMatchKind.DropDownList.AddItem("Starts With")    ' add entries to the combobox
            cboMatchKind.DropDownList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            cboMatchKind.DisplayMember = "Description"
            cboMatchKind.ValueMember = "Description"
            ' Index 1 makes "Starts With" the default, and the ComparisonMethod getter maps it to
            ' StartsWith.
            cboMatchKind.SelectedIndex = 1

            cboFindColumn.DropDownList.Columns.Clear()
            cboFindColumn.DropDownList.ColumnAutoResize = True  ' Shows both columns - otherwise you can't see the caption.
            ' The hidden ColumnName column keeps the grid's data member as the value, while only
            ' the caption is shown to the user.
            cboFindColumn.DropDownList.Columns.Add("ColumnName", Janus.Windows.GridEX.ColumnType.Text).Visible = False
            cboFindColumn.DropDownList.Columns.Add("ColumnCaption", Janus.Windows.GridEX.ColumnType.Text).Caption = "Column Caption"

            m_blnInitialised = True ' Stops this code from being run multiple times.
        End If
    End Sub

    Public Event EnterPressed(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Rebuilds the column list from the grid stored by SetupFindPanel. It can be called again to
    ''' refresh the list, and it keeps the current selection if the combo still resolves it.
    ''' </summary>
    Public Sub AddColumnsToFindPanel()
        Dim objDataTable As New DataTable

        ' Populate a datatable with the visible columns and captions from the grid
        objDataTable.Columns.Add("ColumnName", GetType(String))
        objDataTable.Columns.Add("ColumnCaption", GetType(String))

        For Each column As GridEXColumn In m_DataGrid.RootTable.Columns
            ' Skip empty captions caused by row buttons or hidden columns
            If column.Visible AndAlso Len(column.Caption) > 0 AndAlso Len(column.DataMember) > 0 AndAlso Not (String.Equals(column.DataMember, "chkSelected", StringComparison.OrdinalIgnoreCase)) AndAlso (Not FENSALIXWinDataGrid.DoesColumnNeedBlankingOut(column)) Then
                objDataTable.Rows.Add(column.DataMember, column.Caption)
            End If
        Next

        ' Add the columns to the cboFindColumn
        cboFindColumn.DropDownList.SetDataBinding(objDataTable, "")

        ' When there is no current or matching selection after rebinding, the first listed column
        ' is chosen. An empty list leaves the combo unset, and ValidateInput later reports that.
        If (cboFindColumn.Value Is Nothing) OrElse (cboFindColumn.SelectedItem Is Nothing) Then
            If cboFindColumn.DropDownList.RecordCount > 0 Then
                cboFindColumn.Value = cboFindColumn.DropDownList.GetValue(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the combo ends up with a selection. The chkSelected column is refused
    ''' outright, and an unknown name falls back to the first column in the list.
    ''' </summary>
    Public Function SelectFindColumn(ByVal ColumnName As String) As Boolean
        If String.Equals(ColumnName, "chkSelected", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        Try
            cboFindColumn.Value = ColumnName
            If cboFindColumn.SelectedIndex < 0 Then
                cboFindColumn.SelectedIndex = 0
            End If
        Catch objException As Exception
            ' Any failure while selecting clears both the value and the text, so SelectedIndex
            ' drops below zero and the function returns False.
            cboFindColumn.Value = Nothing
            cboFindColumn.Text = Nothing
        End Try

        Return cboFindColumn.SelectedIndex >= 0
    End Function

    ReadOnly Property ColumnName() As String
        Get
            ' When nothing is selected, CStr gives Nothing, and Len treats that as zero in
            ' ValidateInput.
            Return CStr(cboFindColumn.Value)
        End Get
    End Property

    ''' <summary>
    ''' Read/write property for the comparison method
    ''' </summary>
    ''' <returns>The comparison method to apply when looking for values</returns>
    Property ComparisonMethod() As TorbeRel.VallaDor.ComparisonMethod
        Get
            ' Only index 0 means Contains; index 1 and no selection (-1) both give StartsWith.
            If cboMatchKind.SelectedIndex = 0 Then
                Return TorbeRel.VallaDor.ComparisonMethod.Contains
            Else
                Return TorbeRel.VallaDor.ComparisonMethod.StartsWith
            End If
        End Get
        Set(ByVal value As TorbeRel.VallaDor.ComparisonMethod)
            ' Because ValueMember is Description, the friendly form of the enum name is matched
            ' against the combo's Description entries.
            cboMatchKind.Value = TorbeRel.VallaDor.CCCStringLibrary.ChangeNameToFriendlyName([Enum].GetName(GetType(TorbeRel.VallaDor.ComparisonMethod), value))
        End Set
    End Property

    ''' <summary>
    ''' Read/write property for the search text
    ''' </summary>
    ''' <returns>The text to search for</returns>
    Public Property TextToSearchFor() As String
        Get
            Return Me.txtFindText.Text
        End Get
        Set(ByVal value As String)
            Me.txtFindText.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the text box and column name for validity
    ''' </summary>
    Public Function ValidateInput() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
        ' At most one rule is added, and the column check comes first. An empty list means the
        ' input is valid, and the failing control gets focus.
        Dim objBrokenRuleList As New TorbeRel.VallaDor.FENSALIXBrokenRulesList

        If Len(Me.ColumnName) = 0 Then
            objBrokenRuleList.Add("You must specify a column to search, please select a column from the " & _
                "drop down list.")
            Me.cboFindColumn.Select()
        ElseIf Len(Me.txtFindText.Text) = 0 Then
            objBrokenRuleList.Add("You must specify some text to search for.")
            Me.txtFindText.Select()
        End If

        Return objBrokenRuleList
    End Function

    ''' <summary>
    ''' Sets the focus to the text box that contains the search text
    ''' </summary>
    Public Sub SetSearchTextFocus()
        Me.txtFindText.Select()
    End Sub

    Private Sub txtFindText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFindText.KeyPress
        ' Focus is put back on the text box before EnterPressed is raised. The key press is not
        ' marked handled, so it still reaches the text box.
        If e.KeyChar = CChar(vbCr) Then
            SetSearchTextFocus()
            RaiseEvent EnterPressed(Me, New System.EventArgs)
        End If
    End Sub

    Public Event FindParamatersChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The three change handlers below route through this overridable method, so a derived panel
    ''' can intercept or suppress the event.
    ''' </summary>
    Protected Overridable Sub OnFindParametersChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent FindParamatersChanged(sender, e)

    End Sub

    Private Sub txtFindText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindText.TextChanged
        OnFindParametersChanged(Me, New System.EventArgs())
    End Sub

    Private Sub cboMatchKind_ValueChanged(sender As Object, e As EventArgs) Handles cboMatchKind.ValueChanged
        OnFindParametersChanged(Me, New System.EventArgs())
    End Sub

    Private Sub cboFindColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboFindColumn.ValueChanged
        OnFindParametersChanged(Me, New System.EventArgs())
    End Sub

    Private m_DataGrid As Janus.Windows.GridEX.GridEX
    Private m_blnInitialised As Boolean

End Class
