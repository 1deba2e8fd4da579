Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' Holds file options for the import definition builder. This control is combined with FENSALIXFileOptions to form the 
''' options for the file. It consists of two files because there are two similar types and for neatness
''' This is instantiated by FENSALIXFileOptions
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXFileOptions_FileType

#Region "Local Members"
    Private m_blnFileNameIsRequired As Boolean = False
    Private m_Wizard As ICCCImportDefinitionBuilderWizard = Nothing
    ''' <summary>
    ''' The Instance Of the RegEx Editor Form
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents m_frmRegExEditor As FENSALIXImportDefinitionBuilder_RegEx
    Private m_blnCombosLoaded As Boolean = False
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_blnCombosLoaded = False

    End Sub
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' Initialises the control
    ''' </summary>
    ''' <param name="Wizard"></param>
    ''' <remarks></remarks>
    Public Sub Initialise(ByVal Wizard As BrivaBex.ICCCImportDefinitionBuilderWizard)
        ' The wizard is required; it supplies the import definition and the ad hoc flag.
        FENSALIXCheck.CheckNotNothing(Wizard, "Wizard")
        m_Wizard = Wizard
    End Sub

    ''' <summary>
    ''' Fails if the control is not initialised
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckIsInitialised()
        ' ValidateFields, ReadData and StoreData all need Initialise to have been called first.
        FENSALIXCheck.CheckCondition(m_Wizard IsNot Nothing, "Initialise() not called")
    End Sub
#End Region

#Region " Set Postions of Controls based on Import Source Type "
    ''' <summary>
    ''' Changes the layout of fields depending on the type of import source selected
    ''' </summary>
    ''' <param name="Type"></param>
    ''' <remarks></remarks>
    Friend Sub SetFieldsForImportType(ByVal Type As ImportSourceType)
        ' Load the combo items first, because the SelectedIndex assignments below need them
        ' present.
        SetupCombos()

        If Type = ImportSourceType.Delimited Then
            '' make field qualifier available
            cboFieldDelimiter.Enabled = True
            If cboFieldDelimiter.SelectedIndex < 0 Then
                cboFieldDelimiter.SelectedIndex = 0
            End If

            cboTextQualifier.Enabled = True
            If cboTextQualifier.SelectedIndex < 0 Then
                ' Index 2 is the third item loaded from TextQualifier. The default it gives
                ' depends on that enum's order.
                cboTextQualifier.SelectedIndex = 2
            End If
            ' Call the handler directly so the "Other" text box is enabled or cleared to match the
            ' combo. This does not rely on the combo raising SelectedValueChanged.
            DelimiterComboValueChanged(cboFieldDelimiter)
        Else
            '' don't need field qualifier
            cboFieldDelimiter.Enabled = False
            cboFieldDelimiter.SelectedValue = Nothing
            cboFieldDelimiter.SelectedIndex = -1

            ' Clearing both the value and the index leaves no item selected. CByte of an empty
            ' SelectedValue gives 0, and StoreData never writes these two combos for non-delimited
            ' sources.
            cboTextQualifier.Enabled = False
            cboTextQualifier.SelectedValue = Nothing
            cboTextQualifier.SelectedIndex = -1
            DelimiterComboValueChanged(cboFieldDelimiter)
        End If

    End Sub
#End Region

#Region " Show RegEx Maintenance Form "
    ''' <summary>
    ''' Handles clicking the "Edit RegEx" Button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegEx.Click
        ' A new editor is built on each click, seeded with the current text. Reassigning this
        ' WithEvents field moves the FormClosed handler to the new instance.
        m_frmRegExEditor = New FENSALIXImportDefinitionBuilder_RegEx(txtFirstLineFormat.Text, "First Line Format")

        ' ParentForm is Nothing when the control is not hosted on a form, so the main form becomes
        ' the owner instead.
        If Me.ParentForm IsNot Nothing Then
            FENSALIXFormOpener.OpenFormModal(m_frmRegExEditor, Me.ParentForm)
        Else
            FENSALIXFormOpener.OpenFormModal(m_frmRegExEditor, BrivaBexLibrary.MainForm)
        End If
    End Sub

    ''' <summary>
    ''' When the RegEx Editor Form is Closed, set the RegEx text
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_frmRegExEditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_frmRegExEditor.FormClosed
        Dim frmRegExEditor As FENSALIXImportDefinitionBuilder_RegEx = CType(sender, FENSALIXImportDefinitionBuilder_RegEx)

        ' Only OK copies the expression back; any other close leaves the text as it was.
        If frmRegExEditor.DialogResult = Windows.Forms.DialogResult.OK Then
            txtFirstLineFormat.Text = frmRegExEditor.RegularExpressionText
        End If
    End Sub
#End Region

#Region " Manage Delimiter/Qualifier Combos, Depending on Selection "
    ''' <summary>
    ''' When the Delimiter/Qualifier Combos' values change,
    ''' Disable/Un-Disable the "Other option" textbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboFieldDelimiter_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldDelimiter.SelectedValueChanged
        DelimiterComboValueChanged(CType(sender, Janus.Windows.EditControls.UIComboBox))
    End Sub

    ''' <summary>
    ''' When the Delimiter/Qualifier Combos' values change, 
    ''' Disable/Un-Disable the "Other option" textbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboRowDelimiter_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRowDelimiter.SelectedValueChanged
        DelimiterComboValueChanged(CType(sender, Janus.Windows.EditControls.UIComboBox))
    End Sub

    ''' <summary>
    ''' When the Delimiter/Qualifier Combos' values change,
    ''' Disable/Un-Disable the "Other option" textbox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DelimiterComboValueChanged(ByVal combo As Janus.Windows.EditControls.UIComboBox)
        ' Both combos share this handler, and it tells them apart by control name.
        Select Case combo.Name

            Case cboFieldDelimiter.Name
                ' An empty selection converts to 0 here rather than failing. Leaving "Other"
                ' clears the typed text so it is never saved by mistake.
                If CByte(cboFieldDelimiter.SelectedValue) = FieldDelimiter.Other Then
                    txtFieldDelimiter.Enabled = True
                Else
                    txtFieldDelimiter.Enabled = False
                    txtFieldDelimiter.Text = ""
                End If

            Case cboRowDelimiter.Name
                If CByte(cboRowDelimiter.SelectedValue) = RowDelimiter.Other Then
                    txtRowDelimiter.Enabled = True
                Else
                    txtRowDelimiter.Enabled = False
                    txtRowDelimiter.Text = ""
                End If
        End Select


    End Sub

#End Region

#Region "Setup Combos"
    ''' <summary>
    ''' Setup Combos by Loading Items Into Their Enums
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupCombos()
        ' Items are loaded once per control, so later calls keep the current selections.
        If Not m_blnCombosLoaded Then
            cboFieldDelimiter.Items.Clear()
            cboRowDelimiter.Items.Clear()
            cboTextQualifier.Items.Clear()

            FENSALIXJanusGridExLibrary.AddItemsFromEnum(cboFieldDelimiter, GetType(FieldDelimiter), True)
            FENSALIXJanusGridExLibrary.AddItemsFromEnum(cboRowDelimiter, GetType(RowDelimiter), True)
            FENSALIXJanusGridExLibrary.AddItemsFromEnum(cboTextQualifier, GetType(TextQualifier), True)

            m_blnCombosLoaded = True
        End If
    End Sub
#End Region

#Region "Update Control State"

#Region "File Name Required Status"
    ''' <summary>
    ''' Updates the filename field required status
    ''' </summary>
    ''' <param name="blnRequired"></param>
    ''' <remarks></remarks>
    Public Sub UpdateFilenameFieldRequiredStatus(ByVal blnRequired As Boolean)
        m_blnFileNameIsRequired = blnRequired

        If blnRequired Then
            ' A new Font is created only when the style actually changes. It is built from the
            ' control's font, so only that style is kept.
            If lblFilename.Font.Style <> FontStyle.Bold Then
                lblFilename.Font = New Font(Me.Font, FontStyle.Bold)
            End If
        Else
            If lblFilename.Font.Style <> FontStyle.Regular Then
                lblFilename.Font = New Font(Me.Font, FontStyle.Regular)
            End If
        End If
    End Sub
#End Region

#End Region

#Region "Validate Screen"
    ''' <summary>
    ''' Validate the control's fields.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ValidateFields() As FENSALIXBrokenRulesList
        CheckIsInitialised()

        Dim BRL As New FENSALIXBrokenRulesList

        ' A text box is enabled only while its combo is on "Other", so only that choice demands
        ' typed text.
        If txtFieldDelimiter.Enabled Then
            If txtFieldDelimiter.TextLength = 0 Then
                BRL.Add("You must specify the text for the Field/Column Delimiter", EnforcementLevel.StrictEnforcement)
            End If
        End If

        If txtRowDelimiter.Enabled Then
            If txtRowDelimiter.TextLength = 0 Then
                BRL.Add("You must specify the text for the Row Delimiter", EnforcementLevel.StrictEnforcement)
            End If
        End If

        ' An empty file name passes unless UpdateFilenameFieldRequiredStatus(True) has been
        ' called.
        If Len(txtFilename.Text) = 0 Then
            ' If not designed to accept a general filename, return an error as a filename is required
            If m_blnFileNameIsRequired Then
                BRL.Add("No import filename entered", EnforcementLevel.StrictEnforcement)
            End If
        Else
            Dim fileFound As Boolean = IO.File.Exists(txtFilename.Text)
            If Not fileFound Then
                ' A missing file blocks the ad hoc wizard with a HARD rule. Other wizards get a
                ' SOFT rule for the same message.
                If m_Wizard.IsAdHocImportWizard Then
                    BRL.Add(String.Format("The file path '{0}' does not exist", txtFilename.Text), EnforcementLevel.StrictEnforcement)
                Else
                    BRL.Add(String.Format("The file path '{0}' does not exist", txtFilename.Text), EnforcementLevel.WarningEnforcement)
                End If
            End If
        End If

        Return BRL
    End Function
#End Region

#Region "Data Control"

    ''' <summary>
    ''' Read Data about the Import Definition into the Options Fields
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadData()
        ' Only the first row of the ImportDefinition table is read or written by this control.
        Dim ImpRow As FENSALIX_FileImportDefinitionRow
        CheckIsInitialised()
        SetupCombos()

        ' get the row for the import definition
        ImpRow = m_Wizard.ImportDefinition.ImportDefinition(0)

        txtFilename.Text = ImpRow.TextImportFileName

        If m_Wizard.IsAdHocImportWizard Then
            txtFileNameFormat.Visible = False
            txtFirstLineFormat.Visible = False
            lblFileNameFormat.Visible = False
            lblFirstLineFormat.Visible = False
            btnRegEx.Visible = False
            ' Clearing the hidden formats matters because StoreData always writes both fields into
            ' the row.
            txtFileNameFormat.Text = ""
            txtFirstLineFormat.Text = ""
        Else
            txtFileNameFormat.Visible = True
            txtFirstLineFormat.Visible = True
            lblFileNameFormat.Visible = True
            lblFirstLineFormat.Visible = True
            btnRegEx.Visible = True
            txtFileNameFormat.Text = ImpRow.FileNameFormat
            txtFirstLineFormat.Text = ImpRow.FirstLineFormat
        End If

        ' update the delimiter combos
        If Len(ImpRow.FieldDelimiter) > 0 Then
            Select Case ImpRow.FieldDelimiter
                Case ","
                    ' The stored character is mapped back by using the enum value as the combo
                    ' index. This only works while AddItemsFromEnum loads the members in value
                    ' order starting at 0.
                    cboFieldDelimiter.SelectedIndex = CInt(FieldDelimiter.Comma)
                Case ";"
                    cboFieldDelimiter.SelectedIndex = CInt(FieldDelimiter.Semicolon)
                Case Space(1)
                    cboFieldDelimiter.SelectedIndex = CInt(FieldDelimiter.Space)
                Case vbTab
                    cboFieldDelimiter.SelectedIndex = CInt(FieldDelimiter.Tab)
                Case Else
                    cboFieldDelimiter.SelectedIndex = CInt(FieldDelimiter.Other)
                    txtFieldDelimiter.Text = ImpRow.FieldDelimiter
            End Select
        End If

        ' An empty stored delimiter leaves the combo at whatever selection it already had.
        If Len(ImpRow.RowDelimiter) > 0 Then
            Select Case ImpRow.RowDelimiter
                Case vbCrLf
                    cboRowDelimiter.SelectedIndex = RowDelimiter.NewLine
                Case Else
                    cboRowDelimiter.SelectedIndex = RowDelimiter.Other
                    txtRowDelimiter.Text = ImpRow.RowDelimiter
            End Select
        End If

        If Len(ImpRow.TextQualifier) > 0 Then
            Select Case ImpRow.TextQualifier
                Case "'"
                    cboTextQualifier.SelectedIndex = CInt(TextQualifier.SingleQuotes)
                Case """"
                    cboTextQualifier.SelectedIndex = CInt(TextQualifier.DoubleQuotes)
                Case Else
                    ' Any qualifier other than an apostrophe or double quote is read back as None,
                    ' so the next StoreData overwrites it with Nothing.
                    cboTextQualifier.SelectedIndex = CInt(TextQualifier.None)
            End Select
        End If

        ' Both flags are read through Value, so the row must hold a value for each.
        chkUseColumns.Checked = ImpRow.UseRowHeaderFindColumns.Value
        chkIncludesRowHeader.Checked = ImpRow.IncludesRowHeader.Value


    End Sub

    ''' <summary>
    ''' Store Options Data into the Import Definition
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StoreData()

        Dim ImpRow As FENSALIX_FileImportDefinitionRow
        CheckIsInitialised()

        ' get the row for the import definition
        ImpRow = m_Wizard.ImportDefinition.ImportDefinition(0)

        ' Store the text info into the row
        ImpRow.TextImportFileName = txtFilename.Text
        ' These are written even while hidden; in the ad hoc wizard ReadData has already emptied
        ' them.
        ImpRow.FileNameFormat = txtFileNameFormat.Text
        ImpRow.FirstLineFormat = txtFirstLineFormat.Text

        ' update the delimiter combos
        If ImpRow.ImportSourceType = ImportSourceType.Delimited Then
            ' If the selected value matches no case, the row keeps its previous field delimiter.
            Select Case CByte(cboFieldDelimiter.SelectedValue)
                Case FieldDelimiter.Comma
                    ImpRow.FieldDelimiter = ","
                Case FieldDelimiter.Semicolon
                    ImpRow.FieldDelimiter = ";"
                Case FieldDelimiter.Space
                    ImpRow.FieldDelimiter = Space(1)
                Case FieldDelimiter.Tab
                    ImpRow.FieldDelimiter = vbTab
                Case FieldDelimiter.Other
                    ImpRow.FieldDelimiter = txtFieldDelimiter.Text
            End Select

            Select Case CByte(cboTextQualifier.SelectedValue)
                Case TextQualifier.SingleQuotes
                    ImpRow.TextQualifier = "'"
                Case TextQualifier.DoubleQuotes
                    ImpRow.TextQualifier = """"
                Case TextQualifier.None
                    ImpRow.TextQualifier = Nothing
            End Select
        Else
            ImpRow.FieldDelimiter = Nothing
            ImpRow.TextQualifier = Nothing
        End If


        ' The row delimiter is stored for every source type, unlike the field delimiter and
        ' qualifier above.
        Select Case CByte(cboRowDelimiter.SelectedValue)
            Case RowDelimiter.NewLine
                ImpRow.RowDelimiter = vbCrLf
            Case RowDelimiter.Other
                ImpRow.RowDelimiter = txtRowDelimiter.Text
        End Select

        ImpRow.IncludesRowHeader = chkIncludesRowHeader.Checked
        ImpRow.UseRowHeaderFindColumns = chkUseColumns.Checked

    End Sub
#End Region

#Region "Filename Selection"
    ''' <summary>
    ''' Handles clicking of the "Select Import Definition File" button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        ' The chosen path replaces the text before the file name format is recomputed from it.
        txtFilename.Text = TorbeRelDialogLibrary.BrowseForSingleFile(Nothing, Nothing, txtFilename.Text, Me.FindForm(), Nothing)
        AutoUpdateFileNameFormat()
    End Sub

    ''' <summary>
    ''' Update the file name format based on selected filename
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoUpdateFileNameFormat()
        ' For example, "C:\in\data.csv" gives ".csv", and the format becomes "*.csv". A name
        ' without an extension leaves the format unchanged.
        Dim strFilenameExtension As String = IO.Path.GetExtension(txtFilename.Text)

        ' if we are setting a file name with an extension
        If Len(strFilenameExtension) > 0 Then
            ' update the filename format accordingly
            txtFileNameFormat.Text = "*" & strFilenameExtension
        End If
    End Sub

    ''' <summary>
    ''' Handles leaving the Filename field
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtFilename_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.Leave
        AutoUpdateFileNameFormat()
    End Sub

    ''' <summary>
    ''' Clears the First Line Format RegEx Text
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearFirstLineFormat() 
        txtFirstLineFormat.Text = String.Empty
    End Sub

    ''' <summary>
    ''' For example, "*.csv,*.txt" becomes "*.csv;*.txt", so only semicolons separate the formats.
    ''' </summary>
    Private Sub txtFileNameFormat_Leave(sender As Object, e As EventArgs) Handles txtFileNameFormat.Leave
        ' use semicolons to separate the file name formats
        txtFileNameFormat.Text = txtFileNameFormat.Text.Replace(",", ";")
    End Sub
#End Region

End Class
