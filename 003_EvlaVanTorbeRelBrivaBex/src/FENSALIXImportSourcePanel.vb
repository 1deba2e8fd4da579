' Lets the user choose where an import reads its data: a file, with a browse button, or an OLE DB
' connection plus a table or query. Loading a definition through InitialiseForImportID or
' InitialiseForImportDefinition runs UpdateSource, which calls SetControls for the baseline layout
' and then SetupFileNameEntry or SetupConnectionString. Those setup routines configure the
' controls from FileNameOrConnectionMode in the first row of the definition. ValidateDetails
' checks the current entries, and AddCurrentSettingsToImportList validates and then appends one
' item to an import list. Edits to the file name, query, table name, option buttons or connection
' raise ValuesUpdated so a host can revalidate.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportSourcePanel

#Region "Implementation of a Values Updated Event"
    ''' <summary>
    ''' Raised after a change to the file name, the active table or query, the table/query option,
    ''' or the connection parameters of a database source.
    ''' </summary>
    Public Event ValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Overridable, so a derived panel can act on each notification before the event is raised.
    ''' </summary>
    Protected Overridable Sub OnValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ValuesUpdated(sender, e)
    End Sub

#End Region

#Region "Internal Members"
    ''' <summary>
    ''' Panel-wide read-only flag. SetControls applies it to the controls, and the setup routines
    ''' and the option handler also consult it.
    ''' </summary>
    Private m_blnIsReadOnly As Boolean = False
    ''' <summary>
    ''' The loaded definition, or Nothing when none is selected. In that state the source group is
    ''' hidden and ValidateDetails fails strictly. Every consumer reads row 0 of its
    ''' ImportDefinition table.
    ''' </summary>
    Private m_ImportDefinition As FENSALIXFileImportDefinitionDataSet = Nothing
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Whatever FindConnectionTypeCopy returns is passed on unchanged. ValidateDetails treats
    ''' Nothing as no connection type selected.
    ''' </summary>
    Public ReadOnly Property SelectedConnectionType() As CCCOLEDBBaseConnectionType
        Get
            Return CCCOLEDBConnectionStringEditor1.FindConnectionTypeCopy
        End Get
    End Property

    Public ReadOnly Property ImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get
            Return m_ImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' The setter sets both option buttons so exactly one is checked. A change to optTable runs
    ''' optTable_CheckedChanged, which swaps the visible editor and raises ValuesUpdated.
    ''' </summary>
    Public Property IsOLEDBSourceQuery() As Boolean
        Get
            Return (optQuery.Checked)
        End Get
        Set(value As Boolean)
            optQuery.Checked = value
            optTable.Checked = Not value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes whichever editor matches the current option. Set IsOLEDBSourceQuery before
    ''' this property, or the value goes into the other control.
    ''' </summary>
    Public Property OLEDBSource() As String
        Get
            If (optTable.Checked) Then
                Return OLEDBTableSource1.TableName
            Else
                Return txtOLEDBSourceQuery.Text
            End If
        End Get
        Set(value As String)
            If (optTable.Checked) Then
                OLEDBTableSource1.TableName = value
            Else
                txtOLEDBSourceQuery.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decided by the first row's ImportSourceType through the session's OLEDB type check, using
    ''' the type's default value when none is stored. Returns False when no definition is loaded.
    ''' </summary>
    Public ReadOnly Property IsImportSourceDatabase() As Boolean
        Get
            If (m_ImportDefinition IsNot Nothing) Then
                Return FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(m_ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault())
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' A missing IsMultiLineFile value counts as False, and so does a missing definition.
    ''' </summary>
    Public ReadOnly Property IsImportSourceMultiLine() As Boolean
        Get
            If (m_ImportDefinition IsNot Nothing) Then
                Return m_ImportDefinition.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault()
            Else
                Return False
            End If
        End Get
    End Property

    Public Property ImportFileName() As String
        Get
            Return txtFileName.Text
        End Get
        Set(value As String)
            txtFileName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter reapplies control states through SetControls only; it does not rerun the
    ''' definition-specific setup routines.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return m_blnIsReadOnly
        End Get
        Set(value As Boolean)
            m_blnIsReadOnly = value
            SetControls()
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Rejects Nothing through FENSALIXCheck before the connection editor takes its parameters from
    ''' ConType.
    ''' </summary>
    Public Sub SetConnectionType(ByVal ConType As CCCOLEDBBaseConnectionType)
        FENSALIXCheck.CheckNotNothing(ConType, "ConType")
        CCCOLEDBConnectionStringEditor1.SetParametersFromConnectionType(ConType)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ImportDefinition = Nothing
        m_blnIsReadOnly = False
        ' With no definition yet, UpdateSource only runs SetControls. At run time that hides the
        ' source groups; at design time it shows the placeholder label.
        UpdateSource()

    End Sub

    ''' <summary>
    ''' Any exception while loading the definition, such as for an unknown ID, is swallowed and the
    ''' panel resets to the no-definition state. Callers only see the failure through
    ''' ValidateDetails.
    ''' </summary>
    Public Sub InitialiseForImportID(ByVal ImportID As Guid)
        Try
            Dim ID As FENSALIXFileImportDefinitionDataSet = FENSALIXMetaData.GetImport(ImportID, Nothing)
            InitialiseForImportDefinition(ID)
        Catch ex As Exception
            InitialiseForImportDefinition(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing clears the panel back to its empty state.
    ''' </summary>
    Public Sub InitialiseForImportDefinition(ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet)
        m_ImportDefinition = ImportDefinition
        UpdateSource()
    End Sub

    ''' <summary>
    ''' Returns Nothing when a file source passes every check, so callers must allow for it. EL
    ''' applies only to a missing or invalid file. No definition, no file name and no connection
    ''' type are always strict, and a file that does not match the definition is always only a
    ''' warning.
    ''' </summary>
    Public Function ValidateDetails(ByVal ImportSession As FENSALIXImportSession, ByVal blnTreatFileAndConnectionErrorsAsWarnings As Boolean) As FENSALIXBrokenRulesList
        Dim EL As EnforcementLevel = EnforcementLevel.StrictEnforcement
        If (blnTreatFileAndConnectionErrorsAsWarnings) Then
            EL = EnforcementLevel.WarningEnforcement
        End If
        Dim ReturnList As FENSALIXBrokenRulesList = Nothing
        If (m_ImportDefinition Is Nothing) Then
            ReturnList = New FENSALIXBrokenRulesList
            ReturnList.Add("You must select an Import Definition", EnforcementLevel.StrictEnforcement)
            Return ReturnList
        End If

        If (Not IsImportSourceDatabase) Then
            ' check file
            Dim blnFileCheck As Boolean = True
            Try
                ' Len returns 0 for both an empty string and Nothing, so either one counts as no
                ' file name entered.
                If (Len(txtFileName.Text) = 0) Then
                    ReturnList = New FENSALIXBrokenRulesList
                    ReturnList.Add(String.Format("No file name was entered", txtFileName.Text), EnforcementLevel.StrictEnforcement)
                    Return ReturnList
                ElseIf (Not System.IO.File.Exists(txtFileName.Text)) Then
                    blnFileCheck = False
                End If
            Catch ex As Exception
                ' Any exception while checking the path is treated the same as a file that does
                ' not exist.
                blnFileCheck = False
                'OK - it's an invalid file name
            End Try

            ' For example, with blnTreatFileAndConnectionErrorsAsWarnings = True, a missing file
            ' yields one WarningEnforcement entry instead of a strict one.
            If (Not blnFileCheck) Then
                ReturnList = New FENSALIXBrokenRulesList
                ReturnList.Add(String.Format("File not found, '{0}'", txtFileName.Text), EL)
                Return ReturnList
            End If
            ' With a session, the file is checked through DoesFileMatchImportDefinition with False
            ' as its third argument; without one, only the static file-name check runs. Either
            ' failure adds a warning and falls through to the final return.
            If (ImportSession IsNot Nothing) Then
                If (Not ImportSession.DoesFileMatchImportDefinition(txtFileName.Text, m_ImportDefinition, False)) Then
                    ReturnList = New FENSALIXBrokenRulesList
                    ReturnList.Add(String.Format("File '{0}' does not appear to be valid for the selected import type", txtFileName.Text), EnforcementLevel.WarningEnforcement)
                End If
            Else
                If (Not FENSALIXImportSession.DoesFileNameMatchImportDefinition(txtFileName.Text, m_ImportDefinition)) Then
                    ReturnList = New FENSALIXBrokenRulesList
                    ReturnList.Add(String.Format("File '{0}' does not appear to have a valid filename for the selected import type", txtFileName.Text), EnforcementLevel.WarningEnforcement)
                End If
            End If
        Else
            ' check database
            Dim CT As CCCOLEDBBaseConnectionType = SelectedConnectionType
            If (CT Is Nothing) Then
                ReturnList = New FENSALIXBrokenRulesList
                ReturnList.Add("No connection type selected", EnforcementLevel.StrictEnforcement)
                Return ReturnList
            End If
            ' Database validation is delegated entirely to the connection type, passing on the
            ' warnings flag.
            ReturnList = CT.Validate(False, blnTreatFileAndConnectionErrorsAsWarnings)
        End If
        Return ReturnList
    End Function

#End Region

#Region "Internal Methods"

    ''' <summary>
    ''' SetControls establishes the baseline visibility first, then the mode-specific setup refines
    ''' it. The order matters because the setup routines override some of the baseline's read-only
    ''' states.
    ''' </summary>
    Private Sub UpdateSource()
        SetControls()

        If (m_ImportDefinition Is Nothing) Then
            Exit Sub
        End If
        ' At design time nothing is loaded from the definition into the editors.
        If (FENSALIXEnvironmentLibrary.IsDesignTime) Then
            Exit Sub
        End If

        If (IsImportSourceDatabase) Then
            SetupConnectionString(m_ImportDefinition)
        Else
            SetupFileNameEntry(m_ImportDefinition)

        End If
    End Sub

    ''' <summary>
    ''' At design time every real input is hidden and only the placeholder label shows. At run time,
    ''' visibility depends on whether a definition is loaded and whether its source is a database.
    ''' </summary>
    Private Sub SetControls()
        If (FENSALIXEnvironmentLibrary.IsDesignTime) Then
            txtFileName.Enabled = False
            txtFileName.Visible = False
            btnBrowse.Enabled = False
            btnBrowse.Visible = False
            grpOLEDBSource.Enabled = False
            grpOLEDBSource.Visible = False
            CCCOLEDBConnectionStringEditor1.IsReadOnly = True
            CCCOLEDBConnectionStringEditor1.Visible = False
            ' Clearing the hidden editor keeps old connection parameters from lingering while it
            ' is not in use.
            CCCOLEDBConnectionStringEditor1.ClearParameters(Nothing)
            lblImportSourcePanel.Visible = True
            grpSource.Enabled = True
            grpSource.Visible = True

        Else
            lblImportSourcePanel.Visible = False

            If (m_ImportDefinition Is Nothing) Then
                grpSource.Enabled = False
                grpSource.Visible = False
                grpOLEDBSource.Enabled = False
                grpOLEDBSource.Visible = False
            Else
                grpSource.Enabled = True
                grpSource.Visible = True
                If (IsImportSourceDatabase) Then
                    CCCOLEDBConnectionStringEditor1.IsReadOnly = m_blnIsReadOnly
                    CCCOLEDBConnectionStringEditor1.Visible = True
                    txtFileName.Enabled = False
                    txtFileName.Visible = False
                    btnBrowse.Enabled = False
                    btnBrowse.Visible = False
                Else
                    CCCOLEDBConnectionStringEditor1.IsReadOnly = True
                    CCCOLEDBConnectionStringEditor1.Visible = False
                    ' Clearing the editor for a file source keeps old connection parameters from
                    ' lingering while it is hidden.
                    CCCOLEDBConnectionStringEditor1.ClearParameters(Nothing)
                    txtFileName.Enabled = True
                    txtFileName.Visible = True
                    txtFileName.ReadOnly = m_blnIsReadOnly
                    btnBrowse.Enabled = Not (m_blnIsReadOnly)
                    btnBrowse.Visible = True
                End If
                ' The OLE DB option controls follow the panel flag for both source types.
                ' SetupConnectionString may lock them further.
                optTable.Enabled = Not m_blnIsReadOnly
                optQuery.Enabled = Not m_blnIsReadOnly
                txtOLEDBSourceQuery.ReadOnly = m_blnIsReadOnly
                OLEDBTableSource1.IsReadOnly = m_blnIsReadOnly
                btnEditQuery.Enabled = Not (m_blnIsReadOnly)
            End If
        End If
        ' The standard appearance is reapplied after the enabled and visible states change, as in
        ' the other setup routines.
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub


    ''' <summary>
    ''' For a file source, hides the OLE DB group, then fills and locks the file name according to
    ''' FileNameOrConnectionMode.
    ''' </summary>
    Private Sub SetupFileNameEntry(ByVal ImpDef As FENSALIXFileImportDefinitionDataSet)
        ' make sure the appropriate stuff is available - in the case of a text file, we're only concerned about the file name
        FENSALIXCheck.CheckNotNothing(ImpDef, "ImpDef")
        grpOLEDBSource.Enabled = False
        grpOLEDBSource.Visible = False

        ' The stored file name is loaded when the mode is missing, PromptForNewConnection or
        ' CannotModifyConnection. Any other mode reaches the Else below, which blanks the name.
        If (Not ImpDef.ImportDefinition(0).FileNameOrConnectionMode.HasValue OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.PromptForNewConnection OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection) Then
            txtFileName.Text = ImpDef.ImportDefinition(0).TextImportFileName
        End If
        ' Mode missing or PromptForNewConnection: editable unless the panel is read-only.
        ' CannotModifyConnection: always locked. Any other mode: editable even on a read-only
        ' panel, with lblSourceEditMode shown.
        If (Not ImpDef.ImportDefinition(0).FileNameOrConnectionMode.HasValue OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.PromptForNewConnection) Then
            ' user allowed to enter filename - make it so
            txtFileName.ReadOnly = m_blnIsReadOnly
            btnBrowse.Enabled = Not (m_blnIsReadOnly)
            lblSourceEditMode.Visible = False
        ElseIf (ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection) Then
            txtFileName.ReadOnly = True
            btnBrowse.Enabled = False
            lblSourceEditMode.Visible = False
        Else
            txtFileName.ReadOnly = False
            btnBrowse.Enabled = True
            txtFileName.Text = ""
            lblSourceEditMode.Visible = True
        End If
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub

    ''' <summary>
    ''' Applies the same three-way mode handling as SetupFileNameEntry to the connection editor,
    ''' then sets up the table/query choice.
    ''' </summary>
    Private Sub SetupConnectionString(ByVal ImpDef As FENSALIXFileImportDefinitionDataSet)
        FENSALIXCheck.CheckNotNothing(ImpDef, "ImpDef")

        If (Not ImpDef.ImportDefinition(0).FileNameOrConnectionMode.HasValue OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.PromptForNewConnection OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection) Then
            ' Arguments are positional. The source type, using its default when missing, is passed
            ' as a string that names the kind of connection.
            CCCOLEDBConnectionStringEditor1.SetParameters(ImpDef.ImportDefinition(0).ImportSourceType.GetValueOrDefault().ToString,
                                                          ImpDef.ImportDefinition(0).OLEDBCustomConnectionString,
                                                          ImpDef.ImportDefinition(0).OLEDBDataSource,
                                                          ImpDef.ImportDefinition(0).FileNameFormat,
                                                          ImpDef.ImportDefinition(0).OLEDBDatabaseName,
                                                          ImpDef.ImportDefinition(0).OLEDBTrustedAuth.GetValueOrDefault(),
                                                          ImpDef.ImportDefinition(0).OLEDBUser,
                                                          ImpDef.ImportDefinition(0).OLEDBPassword,
                                                          ImpDef.ImportDefinition(0).IncludesRowHeader.GetValueOrDefault())


        End If

        If (Not ImpDef.ImportDefinition(0).FileNameOrConnectionMode.HasValue OrElse ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.PromptForNewConnection) Then
            ' user allowed to enter filename - make it so
            CCCOLEDBConnectionStringEditor1.IsReadOnly = m_blnIsReadOnly

            lblSourceEditMode.Visible = False
        ElseIf (ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection) Then
            CCCOLEDBConnectionStringEditor1.IsReadOnly = True
            lblSourceEditMode.Visible = False
        Else
            ' The editor is cleared for this source type and a fresh connection type from the
            ' factory, carrying the definition's file-name mask, is pushed in. The user therefore
            ' starts from a blank connection of the right kind. This branch reads the field, which
            ' UpdateSource also passes in as ImpDef.
            CCCOLEDBConnectionStringEditor1.IsReadOnly = False
            ' clear the current parameters
            CCCOLEDBConnectionStringEditor1.ClearParameters(m_ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault().ToString)
            ' create a default connection type option here
            Dim CT As CCCOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(m_ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault().ToString)
            CT.DataSourceFileNameMask = m_ImportDefinition.ImportDefinition(0).FileNameFormat

            SetConnectionType(CT)

            lblSourceEditMode.Visible = True
        End If

        ' Default the table/query name etc and allow edit if possible
        If (ImpDef.LineFormats.Count = 1) Then ' can't set an additional sql for XML as yet
            If (Not ImpDef.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault()) Then
                Dim blnIsReadOnly As Boolean = False
                ' AndAlso binds tighter than OrElse, so the group is locked when the mode is
                ' CannotModifyConnection, or whenever the panel is read-only.
                If (ImpDef.ImportDefinition(0).FileNameOrConnectionMode.HasValue AndAlso ImpDef.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection OrElse m_blnIsReadOnly) Then
                    blnIsReadOnly = True
                End If
                Dim LineFormat As FENSALIX_FileImportDefinition_LineFormatRow = ImpDef.LineFormats(0)
                ' Any OLEDBMethod other than "Query", including Nothing, selects table mode.
                ' Setting Checked can run optTable_CheckedChanged.
                If (Not (LineFormat.OLEDBMethod Is Nothing) AndAlso LineFormat.OLEDBMethod = "Query") Then
                    optQuery.Checked = True
                Else
                    optTable.Checked = True
                End If

                ' The picker is initialised with the editor's connection before TableName is
                ' assigned. Both editors receive the same OLEDBSource, so either option shows the
                ' stored value.
                OLEDBTableSource1.Initialise(CCCOLEDBConnectionStringEditor1.SelectedConnectionType)
                txtOLEDBSourceQuery.Text = LineFormat.OLEDBSource
                OLEDBTableSource1.TableName = LineFormat.OLEDBSource

                grpOLEDBSource.Enabled = True
                grpOLEDBSource.Visible = True


                txtOLEDBSourceQuery.ReadOnly = blnIsReadOnly
                OLEDBTableSource1.IsReadOnly = blnIsReadOnly
                btnEditQuery.Enabled = Not (blnIsReadOnly)
                optQuery.Enabled = Not blnIsReadOnly
                optTable.Enabled = Not blnIsReadOnly
                BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
                ' Leaving here skips the final line that hides the group.
                Exit Sub
            End If
        End If
        grpOLEDBSource.Visible = False
    End Sub


    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The definition's FileNameFormat and name go to the dialog, and the current text is the
        ' starting path. The returned value replaces the text and raises ValuesUpdated through
        ' TextChanged.
        txtFileName.Text = TorbeRelDialogLibrary.BrowseForSingleFile(m_ImportDefinition.ImportDefinition(0).FileNameFormat, m_ImportDefinition.ImportDefinition(0).FileImportDefinitionName, txtFileName.Text, Me.FindForm, Nothing)
    End Sub

    ''' <summary>
    ''' The edited query is copied back only when the form closes with OK; any other result leaves
    ''' the text unchanged.
    ''' </summary>
    Private Sub FENSALIXEditOLEDBQueryForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim EF As FENSALIXEditOLEDBQueryForm = TryCast(sender, FENSALIXEditOLEDBQueryForm)
        If (Not EF Is Nothing) Then
            If (EF.DialogResult = System.Windows.Forms.DialogResult.OK) Then
                txtOLEDBSourceQuery.Text = EF.txtQuery.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the host form's own child-form handling when it is a CCCbaseForm; otherwise shows the
    ''' form modally, owned by the containing form.
    ''' </summary>
    Private Sub OpenChildForm(ByVal FormToOpen As Form)
        Dim ParentForm As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)
        If (ParentForm IsNot Nothing) Then
            ParentForm.OpenChildForm(FormToOpen)
        Else
            FormToOpen.ShowDialog(Me.FindForm)
        End If
    End Sub

    Private Sub btnEditQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditQuery.Click
        Dim EF As FENSALIXEditOLEDBQueryForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXEditOLEDBQueryForm)(Me.FindForm)
        ' The close handler is attached before the form opens, so the result is captured whether
        ' the form is shown modally or as a child.
        AddHandler EF.FormClosed, AddressOf FENSALIXEditOLEDBQueryForm_Closed
        EF.Initialise(CCCOLEDBConnectionStringEditor1.SelectedConnectionType)
        EF.txtQuery.Text = txtOLEDBSourceQuery.Text
        OpenChildForm(EF)
    End Sub

    Private Sub btnBrowseOLEDBData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseOLEDBData.Click
        Dim BD As FENSALIXBrowseOLEDBData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseOLEDBData)(Me)

        ' The browser receives the table name or the query text according to the active option,
        ' with a parameter type saying which one it is.
        If (optTable.Checked) Then
            BD.Initialise(CCCOLEDBConnectionStringEditor1.SelectedConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName, OLEDBTableSource1.TableName)

        Else
            BD.Initialise(CCCOLEDBConnectionStringEditor1.SelectedConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query, txtOLEDBSourceQuery.Text)
        End If
        OpenChildForm(BD)
    End Sub

    ''' <summary>
    ''' Table mode shows the picker and hides the query editor and its button. Query mode does the
    ''' reverse.
    ''' </summary>
    Private Sub optTable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optTable.CheckedChanged
        If (optTable.Checked) Then
            btnEditQuery.Visible = False
            btnEditQuery.Enabled = False
            OLEDBTableSource1.Visible = True
            OLEDBTableSource1.Enabled = True
            txtOLEDBSourceQuery.Visible = False
            txtOLEDBSourceQuery.Enabled = False
        Else
            Dim blnIsReadOnly As Boolean = False
            If (m_ImportDefinition IsNot Nothing) Then
                ' Uses the same precedence as in SetupConnectionString: locked for
                ' CannotModifyConnection or a read-only panel, and also whenever no definition is
                ' loaded.
                If (m_ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue AndAlso m_ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection OrElse m_blnIsReadOnly) Then
                    blnIsReadOnly = True
                End If
            Else
                blnIsReadOnly = True
            End If
            btnEditQuery.Visible = True
            btnEditQuery.Enabled = Not (blnIsReadOnly)
            OLEDBTableSource1.Visible = False
            OLEDBTableSource1.Enabled = False
            txtOLEDBSourceQuery.Visible = True
            txtOLEDBSourceQuery.Enabled = True
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

        End If
        OnValuesUpdated(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Validates in strict mode and returns the list unchanged if it is not all valid. Otherwise it
    ''' adds exactly one item and returns the validation result, which may be Nothing or hold only
    ''' warnings.
    ''' </summary>
    Public Function AddCurrentSettingsToImportList(ByVal ImportSession As FENSALIXImportSession, ByVal ImportList As FENSALIXImportList) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(ImportList, "ImportList")
        Dim VAL As FENSALIXBrokenRulesList = ValidateDetails(ImportSession, False)
        If (VAL IsNot Nothing AndAlso Not (VAL.IsAllValid)) Then
            Return VAL
        End If

        ' Holds True for a file source, so the first branch builds the file item and the Else
        ' builds the database item.
        Dim blnIsDatabase As Boolean = Not IsImportSourceDatabase
        Dim blnIsMultiLine As Boolean = IsImportSourceMultiLine

        If (blnIsDatabase) Then
            ' Text Import - Simply set the file name
            Dim NewItem As FENSALIXImportListItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportListItem)(Me)
            NewItem.Source = txtFileName.Text
            NewItem.ImportDefinition = m_ImportDefinition
            NewItem.ConnectionType = Nothing
            NewItem.IsFixed = True

            ImportList.Add(NewItem)


        Else ' database import
            Dim ConType As CCCOLEDBBaseConnectionType = SelectedConnectionType
            Dim NewItem As FENSALIXImportListItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportListItem)(Me)
            ' The item's source text comes from the connection type's description of the
            ' definition's line formats.
            NewItem.Source = ConType.GetSourceDescription(m_ImportDefinition.LineFormats)
            NewItem.ImportDefinition = m_ImportDefinition
            NewItem.ConnectionType = ConType
            NewItem.IsFixed = True
            ' No override is set for a multi-line source. A single-line source records the active
            ' option and the text from its editor.
            If (blnIsMultiLine) Then
                NewItem.OLEDBSourceIsQueryOverride = Nothing
                NewItem.OLEDBSourceOverride = Nothing
            Else
                NewItem.OLEDBSourceIsQueryOverride = optQuery.Checked
                If (optQuery.Checked) Then
                    NewItem.OLEDBSourceOverride = txtOLEDBSourceQuery.Text
                Else
                    NewItem.OLEDBSourceOverride = OLEDBTableSource1.TableName
                End If
            End If
            ImportList.Add(NewItem)

        End If
        Return VAL
    End Function

    Private Sub txtFileName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFileName.TextChanged
        ' Every file-name edit notifies the host, including text set by code.
        OnValuesUpdated(Me, New EventArgs)
    End Sub

    Private Sub txtOLEDBSourceQuery_TextChanged(sender As Object, e As EventArgs) Handles txtOLEDBSourceQuery.TextChanged
        ' Query text changes notify only in query mode, so edits made to the hidden editor stay
        ' silent.
        If (optQuery.Checked) Then
            OnValuesUpdated(Me, New EventArgs)
        End If
    End Sub

    Private Sub OLEDBTableSource1_TableNameChanged(sender As Object, e As EventArgs) Handles OLEDBTableSource1.TableNameChanged
        ' Table name changes notify only in table mode, for the same reason.
        If (optTable.Checked) Then
            OnValuesUpdated(Me, New EventArgs)
        End If
    End Sub

    Private Sub CCCOLEDBConnectionStringEditor1_ValuesUpdated(sender As Object, e As EventArgs) Handles CCCOLEDBConnectionStringEditor1.ValuesUpdated
        ' After a connection edit, the table picker is re-initialised with the new connection. The
        ' edit is ignored for file sources.
        If (IsImportSourceDatabase) Then  ' table name is only relevant where database
            OLEDBTableSource1.Initialise(CCCOLEDBConnectionStringEditor1.SelectedConnectionType)
            OnValuesUpdated(Me, New EventArgs)
        End If

    End Sub
#End Region


End Class
