' User control that lets the user choose between reading a table or view and running a query, and
' holds the table name or query text for an OLE DB import source. Initialise supplies the source
' object that provides the import definition and connection type, and the private properties check
' that it was called before they read from it. The edit and browse buttons open child forms on the
' hosting CCCbaseForm, and closing the query editor with OK copies its text back. IsReadOnly and
' the optTable handler together decide whether the edit button is shown and enabled.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizard_PickTableOrQuery

#Region "Private Member Constants"

    ''' <summary>
    ''' Stays Nothing until Initialise; IsReadOnly tests it directly, and the two private properties
    ''' check it before use.
    ''' </summary>
    Private m_Source As ICCCImportWizard_PickTableOrQuerySource = Nothing

#End Region

#Region "New"

    ''' <summary>
    ''' Setting IsReadOnly here runs its setter before Initialise, while m_Source is Nothing, so the
    ''' edit button is simply enabled.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.IsReadOnly = False

    End Sub

#Region "Initialise (New Version)"

    Public Sub Initialise(ByVal Source As ICCCImportWizard_PickTableOrQuerySource)

        FENSALIXCheck.CheckNotNothing(Source, "Source")

        Me.m_Source = Source

    End Sub

    Private ReadOnly Property ImportDefinition As FENSALIXFileImportDefinitionDataSet
        Get
            FENSALIXCheck.CheckCondition(m_Source IsNot Nothing, "Could not get ImportDefinition, has FENSALIXImportWizard_PickTableOrQuery.Initialise() been run?")
            Return m_Source.ImportDefinition
        End Get
    End Property

    Private ReadOnly Property OLEDBConnectionType As CCCOLEDBBaseConnectionType
        Get
            FENSALIXCheck.CheckCondition(m_Source IsNot Nothing, "Could not get ImportDefinition, has FENSALIXImportWizard_PickTableOrQuery.Initialise() been run?")
            Return m_Source.OLEDBConnectionType
        End Get
    End Property

#End Region

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' If TRUE we are looking at a Query, if FALSE we are looking at a Table/View
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsQuery As Boolean
        Get
            Return optQuery.Checked
        End Get
        Set(value As Boolean)
            If value = True Then
                optQuery.Checked = True
            Else
                optTable.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Query to Execute or Table/View to return.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Whether we use this value as a Table/View Name or as a Full Query depends on whether 
    ''' [IsQuery] is True or False.</remarks>
    Public Property OLEDBSource As String
        Get
            Return Me.txtOLEDBSource.Text
        End Get
        Set(value As String)
            Me.txtOLEDBSource.Text = value
        End Set
    End Property

    Dim m_blnIsReadOnly As Boolean = False
    Public Property IsReadOnly As Boolean
        Get
            Return m_blnIsReadOnly
        End Get
        Set(value As Boolean)

            optTable.Enabled = Not value
            optQuery.Enabled = Not value
            txtOLEDBSource.ReadOnly = value
            ' In read-only mode, before Initialise, or in table mode, the edit button just follows
            ' the read-only flag. Otherwise the query-mode rule in optTable_CheckedChanged is
            ' rerun, so leaving read-only restores the enablement that handler derives from the
            ' import definition.
            If value OrElse m_Source Is Nothing OrElse Not optQuery.Checked Then
                btnEditQuery.Enabled = Not value
            Else
                optTable_CheckedChanged(optTable, System.EventArgs.Empty)
            End If

            m_blnIsReadOnly = value

            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

        End Set
    End Property

#End Region

#Region "Event Handlers"

    Private Sub FENSALIXEditOLEDBQueryForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Dim frmQueryEditor As FENSALIXEditOLEDBQueryForm = TryCast(sender, FENSALIXEditOLEDBQueryForm)

        If frmQueryEditor IsNot Nothing Then

            ' Cancelling or closing any other way leaves the current source text untouched.
            If frmQueryEditor.DialogResult = Windows.Forms.DialogResult.OK Then
                Me.txtOLEDBSource.Text = frmQueryEditor.txtQuery.Text
            End If

        End If

    End Sub

    ''' <summary>
    ''' Event handler for btnEditQuery.Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEditQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditQuery.Click

        Dim frmQueryEditor As FENSALIXEditOLEDBQueryForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXEditOLEDBQueryForm)(Me.FindForm)

        ' Attached before the form opens, so the result is caught however the editor is closed.
        AddHandler frmQueryEditor.FormClosed, AddressOf FENSALIXEditOLEDBQueryForm_Closed

        ' Needs Initialise to have run, because OLEDBConnectionType checks m_Source.
        frmQueryEditor.Initialise(Me.OLEDBConnectionType)

        frmQueryEditor.txtQuery.Text = Me.txtOLEDBSource.Text
        ' The hosting form must be a CCCbaseForm, or the cast fails.
        CType(Me.FindForm, CCCbaseForm).OpenChildForm(frmQueryEditor)

    End Sub

    ''' <summary>
    ''' Event handler for btnBrowseOLEDBData.Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowseOLEDBData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseOLEDBData.Click

        Dim objBrowseOLEDBDataForm As FENSALIXBrowseOLEDBData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseOLEDBData)(Me)
        ' The same text is passed as a table name or as a query, depending on the selected option.
        If Me.optTable.Checked Then
            objBrowseOLEDBDataForm.Initialise(Me.OLEDBConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName, Me.txtOLEDBSource.Text)
        Else
            objBrowseOLEDBDataForm.Initialise(Me.OLEDBConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query, Me.txtOLEDBSource.Text)
        End If

        CType(Me.FindForm, CCCbaseForm).OpenChildForm(objBrowseOLEDBDataForm)

    End Sub

    ''' <summary>
    ''' Event handler for optTable.CheckedChanged
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optTable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTable.CheckedChanged

        ' Runs whenever optTable's checked state changes, so it covers switching to query mode as
        ' well as switching back to table mode.
        If Me.optTable.Checked Then
            Me.btnEditQuery.Visible = False
            Me.btnEditQuery.Enabled = False
        Else
            ' True when there is no import definition, or when the first row's
            ' FileNameOrConnectionMode is AllowConnectionToBeModified. For example, a mode with no
            ' value leaves it False, and the edit button is enabled.
            Dim blnOLEDBDataset As Boolean = False
            ' Reading ImportDefinition fails its check if Initialise has not run, and only the
            ' first row is read, so the definition needs at least one row.
            If Me.ImportDefinition IsNot Nothing Then
                If Me.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue Then
                    If Me.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.AllowConnectionToBeModified Then
                        blnOLEDBDataset = True
                    End If
                End If
            Else
                blnOLEDBDataset = True
            End If
            Me.btnEditQuery.Visible = True
            Me.btnEditQuery.Enabled = Not blnOLEDBDataset
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
        End If

    End Sub

#End Region

End Class
