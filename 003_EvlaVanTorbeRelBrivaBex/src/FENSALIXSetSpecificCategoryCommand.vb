Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSetSpecificCategoryCommand
    Inherits FENSALIXBaseCategoryCommand
    Implements ICCCCommandChecked

    Private m_strCategoryName As String = Nothing

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property CategoryName() As String
        Get
            Return m_strCategoryName
        End Get
        Set(ByVal value As String)
            m_strCategoryName = value
            ' Setting the name also sets the caption and description the command shows.
            Me.SetProperties(value, String.Format("Adds the category '{0}' to the selected rows", value), Nothing)
        End Set
    End Property

    Public Overrides Function GetIsVisible() As Boolean
        If (MyBase.GetIsVisible() = False) Then Return False
        ' Hidden while no name is set; Len gives 0 for Nothing as well as for an empty string.
        Return Len(m_strCategoryName) > 0
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        'Check that the grid supports categories
        If (Not Me.Grid.DataTable.SupportsCategories) Then Return

        'Make sure records are actually selected in the grid
        If (Not Me.Grid.IsSingleRecordSelected AndAlso Not Me.Grid.AreMultipleRecordsSelected) Then Return

        'Determine if we are adding or deleting the category
        Dim isAdding As Boolean = Not Me.Checked

        'Create a formatter for all rows to update
        'Although we can fully implement XML handling, it is a slow process and currently there are no XML category 
        'attributes anyway, so for now we will only check for a string value in the CategoryColumnName
        Dim formatter As FENSALIXCategoryFormatter = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryFormatter)(Me)

        For Each row As FENSALIXDataRow In Me.Grid.SelectedRows
            ' The one formatter is rebound to each row's category column before that row is
            ' changed.
            formatter.Initialise(row, FENSALIXDataTable.CategoryColumnName)
            ' Checked means the selected rows already hold this category, so running the command
            ' removes it; otherwise it is added.
            If (isAdding) Then
                formatter.AddCategory(Me.CategoryName)
            Else
                formatter.RemoveCategory(Me.CategoryName)
            End If
        Next

        'Save the datatable if necessary
        If (Me.Grid.AllowReloadData) Then
            FENSALIXCategoryLibrary.SaveCategoriesToDatabase(Me.Grid.DataTable, Me.Grid.SelectedRows)
        End If
    End Sub

    ''' <summary>
    ''' Derived from the current selection each time it is read; assigned values are ignored.
    ''' </summary>
    Public Property Checked() As Boolean Implements ICCCCommandChecked.Checked
        Get
            ' An empty selection always reads as unchecked.
            If (Me.Grid.SelectedRows.Length <= 0) Then Return False

            'Check if all of the same values for the fields
            Dim multipleValues As Boolean = False
            If (Me.Grid.SelectedRows.Length = 1) Then
                multipleValues = True
            Else
                'Update the GUI column with the value
                Dim currentCategory As String = ""
                If (Not Me.Grid.SelectedRows(0).IsNull(FENSALIXDataTable.CategoryColumnName)) Then
                    currentCategory = CStr(Me.Grid.SelectedRows(0)(FENSALIXDataTable.CategoryColumnName))
                End If

                multipleValues = True
                For rowIndex As Integer = 1 To Me.Grid.SelectedRows.Length - 1
                    Dim otherCategory As String = ""
                    If (Not Me.Grid.SelectedRows(rowIndex).IsNull(FENSALIXDataTable.CategoryColumnName)) Then
                        otherCategory = CStr(Me.Grid.SelectedRows(rowIndex)(FENSALIXDataTable.CategoryColumnName))
                    End If

                    ' Case-insensitive; any difference between rows makes the command unchecked,
                    ' even if every row contains the name.
                    If (Not String.Equals(currentCategory, otherCategory, StringComparison.OrdinalIgnoreCase)) Then
                        multipleValues = False
                        Exit For
                    End If
                Next
            End If
            ' A null or empty category reads as unchecked.
            If (multipleValues = False OrElse Me.Grid.SelectedRows(0).IsNull(FENSALIXDataTable.CategoryColumnName) OrElse Len(CStr(Me.Grid.SelectedRows(0)(FENSALIXDataTable.CategoryColumnName))) = 0) Then Return False
            ' Commas around both sides match whole entries only, e.g. "red,blue" becomes
            ' ",red,blue,", which contains ",blue," but not ",blu,"; both are lowercased first.
            Return ("," & LCase(CStr(Me.Grid.SelectedRows(0)(FENSALIXDataTable.CategoryColumnName)) & ",")).Contains("," & LCase(Me.CategoryName) & ",")
        End Get
        Set(ByVal value As Boolean)
            'Rem: No action
        End Set
    End Property
End Class
