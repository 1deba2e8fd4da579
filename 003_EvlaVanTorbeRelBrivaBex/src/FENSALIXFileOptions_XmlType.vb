#Region " FENSALIXFileOptions_XmlType.vb "

' ===============================================================================================================
' FENSALIXFileOptions_XmlType.vb
' User control used to collect filename selection information for ImportDataFile objects
' ===============================================================================================================
' SPEC	:	SOFT-0029	Data Import Routine (Standard)	                                                    -   Final
' 		:	SOFT-1243	Import Definition Wizard - User-specific Import Definitions                        -   Final
'		:   SOFT-2122   DataImportExport - Import Definition Wizard - Multiple File Name Formats support   -   Final
'		:	SOFT-2264	Import Definition Wizard - Data Source Destination Loop Button not working         -   Final
' ===============================================================================================================


#End Region

#Region " Option Strict "

Option Strict On

#End Region

#Region " Imports "

Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

#End Region

''' <summary>
''' A user control that collects an XML import file path and a file name format pattern, and copies
''' both to and from the first row of the wizard's import definition. Initialise must be called
''' before ValidateFields, ReadData or StoreData, because each of them checks that the wizard
''' reference is set. The required flag passed to UpdateFilenameFieldRequiredStatus does two things:
''' it makes the filename label bold, and it decides whether an empty filename is reported. Browsing
''' for a file, or leaving the filename box, fills the format box with "*" plus the file's
''' extension.
''' </summary>
Public Class FENSALIXFileOptions_XmlType
    Inherits UserControl

#Region " Constructor "

    Public Sub New()

        InitializeComponent()

    End Sub

#End Region

#Region " Member variables "

    ''' <summary>
    ''' Set only by UpdateFilenameFieldRequiredStatus; ValidateFields reads it to decide whether an
    ''' empty filename produces a warning.
    ''' </summary>
    Private m_blnFileNameIsRequired As Boolean = False
    ''' <summary>
    ''' Gives access to the import definition row and the ad hoc flag; it stays Nothing until
    ''' Initialise runs.
    ''' </summary>
    Private m_Wizard As ICCCImportDefinitionBuilderWizard = Nothing
#End Region

#Region " Initialisation method "

    Public Sub Initialise(ByVal Wizard As ICCCImportDefinitionBuilderWizard)

        FENSALIXCheck.CheckNotNothing(Wizard, "Wizard")
        m_Wizard = Wizard

    End Sub

    Private Sub CheckIsInitialised()
        FENSALIXCheck.CheckCondition(m_Wizard IsNot Nothing, "Initialise() not called")
    End Sub

#End Region

#Region " Import type fields definition "

    Friend Sub SetFieldsForImportType(ByVal Type As ImportSourceType)
        ' no fields

    End Sub

#End Region

#Region " Perform external validation (UpdateFilenameFieldRequiredStatus) "

    Public Sub UpdateFilenameFieldRequiredStatus(ByVal blnRequired As Boolean)

        m_blnFileNameIsRequired = blnRequired
        ' A bold label marks the filename as required; the style checks avoid building a new Font
        ' when the label already has the right style.
        If blnRequired = True Then
            If (Not lblFilename.Font.Style = FontStyle.Bold) Then
                lblFilename.Font = New Drawing.Font(Me.Font, FontStyle.Bold)
            End If
        Else
            If lblFilename.Font.Style <> FontStyle.Regular Then
                lblFilename.Font = New Drawing.Font(Me.Font, FontStyle.Regular)
            End If
        End If

    End Sub

#End Region

#Region " Perform external validation (ValidateFields) "

    Public Function ValidateFields() As FENSALIXBrokenRulesList

        CheckIsInitialised()

        Dim objBrokenRules As New FENSALIXBrokenRulesList

        ' An empty path is reported only when required, and then only as a warning; a missing file
        ' is a warning in the ad hoc wizard, otherwise it is added without an explicit enforcement
        ' level.
        If Len(txtFilename.Text) = 0 Then
            If m_blnFileNameIsRequired = True Then
                objBrokenRules.Add("No import filename entered", EnforcementLevel.WarningEnforcement)
            End If
        Else
            If File.Exists(txtFilename.Text) = False Then
                If m_Wizard.IsAdHocImportWizard = True Then
                    objBrokenRules.Add(String.Format("The file path '{0}' does not exist", txtFilename.Text), EnforcementLevel.WarningEnforcement)
                Else
                    objBrokenRules.Add(String.Format("The file path '{0}' does not exist", txtFilename.Text))
                End If
            End If
        End If

        Return objBrokenRules

    End Function

#End Region

#Region " Read / write data from/to data row "

    Public Sub ReadData()

        CheckIsInitialised()

        ' Always uses row 0, so the import definition must already hold at least one row.
        Dim objRow As FENSALIX_FileImportDefinitionRow = m_Wizard.ImportDefinition.ImportDefinition(0)

        txtFilename.Text = objRow.TextImportFileName

        ' The ad hoc wizard hides and clears the format box, so a later StoreData writes an empty
        ' format.
        If m_Wizard.IsAdHocImportWizard = True Then
            txtFileNameFormat.Visible = False
            lblFileNameFormat.Visible = False
            txtFileNameFormat.Text = ""
        Else
            txtFileNameFormat.Visible = True
            lblFileNameFormat.Visible = True
            txtFileNameFormat.Text = objRow.FileNameFormat
        End If

    End Sub

    Public Sub StoreData()

        CheckIsInitialised()

        Dim objRow As FENSALIX_FileImportDefinitionRow = m_Wizard.ImportDefinition.ImportDefinition(0)

        objRow.TextImportFileName = txtFilename.Text
        objRow.FileNameFormat = txtFileNameFormat.Text

    End Sub

#End Region

#Region " btnSelectFile_Click "

    Private Sub btnSelectFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectFile.Click

        ' The current text is passed as the starting path, and the returned path replaces it.
        txtFilename.Text = TorbeRelDialogLibrary.BrowseForSingleFile(Nothing, Nothing, txtFilename.Text, Me.FindForm, "Browse for xml file")
        AutoUpdateFileNameFormat()

    End Sub

#End Region

#Region " Auto update file name format "

    Private Sub AutoUpdateFileNameFormat()
        ' For "C:\in\data.xml" the extension is ".xml", giving a format of "*.xml"; a path with no
        ' extension returns an empty string and leaves the format unchanged, but any extension
        ' overwrites a format typed by hand.
        Dim strLastChar As String = System.IO.Path.GetExtension(txtFilename.Text)

        If Len(strLastChar) > 0 Then
            txtFileNameFormat.Text = "*" & strLastChar
        End If
    End Sub

    Private Sub txtFilename_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilename.Leave
        AutoUpdateFileNameFormat()
    End Sub

    Private Sub txtFileNameFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileNameFormat.Leave
        ' For example, "*.xml,*.txt" becomes "*.xml;*.txt".
        txtFileNameFormat.Text = txtFileNameFormat.Text.Replace(",", ";")
    End Sub

#End Region

End Class
