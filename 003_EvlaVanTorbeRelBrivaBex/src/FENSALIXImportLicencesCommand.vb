' Implements a grid command that lets the user pick one or more licence XML files, imports the
' licences they contain into the licence table and reports the outcome. ExecuteCore calls
' ImportLicences, which loads the existing licences once and runs ImportFile for each chosen file
' against that same table. It saves inside a transaction scope only when no strict broken rule was
' recorded. ImportFile reads and checks one file, adds each licence's problems as warnings to the
' shared broken rules list, and copies only the licences that pass into the existing table. Counts
' flow back through FENSALIXImportFileResult and are summed for the message shown to the user.
Imports System.IO
Imports System.Xml
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXImportLicencesCommand
Inherits CCCbaseGridCommand
    Public Sub New()
        Me.New("Import one or more licences")
    End Sub
    Public Sub New(ByVal CommandDescription As String)
        MyBase.New()
        SetProperties("Import...", CommandDescription, BrivaBexResourcesLibrary.Import, {Keys.I Or Keys.Control Or Keys.Alt})
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As Control)
        Using ec As New FENSALIXExecutionContext({"Importccclicence"})
            Dim BrokenRules As New FENSALIXBrokenRulesList
            Dim ImportResult = ImportLicences(ctl, BrokenRules)
            Dim sResult As String = ""
            ' Cancelling the dialog still returns a zero result, so sResult becomes " 0 of 0
            ' licences"; it stays empty only when an override of ImportFile has returned Nothing.
            If ImportResult IsNot Nothing Then
                ' For example, 2 imported out of 3 gives " 2 of 3 licences", while a single
                ' licence gives " 1 of 1 licence".
                If ImportResult.TotalLicences = 1 Then
                    sResult = String.Format(" {0} of 1 licence", ImportResult.LicencesImported)
                Else
                    sResult = String.Format(" {0} of {1} licences", ImportResult.LicencesImported, ImportResult.TotalLicences)
                End If
            End If
            ' The grid reloads whatever the outcome, so after a failed import it shows the
            ' unchanged data.
            Grid.ReloadListToShowChangedData()
            ' Warnings only means the rules fail the strict check but pass when warnings are
            ' allowed, so ImportLicences saved the data. A strict failure falls to the error
            ' branch, where nothing was saved.
            If Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) AndAlso FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(BrokenRules) Then
                FENSALIXMessagePresentation.ShowMessage($"Successfully imported{sResult}. However at least one warning was produced; {vbNewLine}{BrokenRules.GetBrokenRulesText()}", "Successfully Imported with Warnings", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.DialogMessage)
            ElseIf Not FENSALIXBrokenRulesList.GetRulesAreAllValid(BrokenRules) Then
                FENSALIXMessagePresentation.ShowMessage($"Licence(s) failed to import; {vbNewLine}{BrokenRules.GetBrokenRulesText()}", "Failed To Import", ctl.FindForm(), ctl, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            Else
                FENSALIXMessagePresentation.ShowMessage("Successfully imported" & sResult & ".", "Successfully Imported", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End Using
    End Sub
    Protected Overridable Function ImportLicences(ctl As Control, BrokenRules As FENSALIXBrokenRulesList) As FENSALIXImportFileResult
        FENSALIXCheck.CheckNotNothing(ctl, "ctl")
        FENSALIXCheck.CheckNotNothing(BrokenRules, "BrokenRules")
        Dim dlgOpen As New OpenFileDialog
        dlgOpen.AddExtension = True
        dlgOpen.DefaultExt = "xml"
        ' Only files ending in the double extension .ccclic.xml are listed.
        dlgOpen.Filter = "Licence Files (*.ccclic.xml)|*.ccclic.xml"
        dlgOpen.Title = "Import Licence Definition..."
        dlgOpen.Multiselect = True
        ' Starting at zero rather than Nothing is what lets a cancelled dialog report 0 of 0.
        Dim Result As New FENSALIXImportFileResult With
        {
            .LicencesImported = 0,
            .TotalLicences = 0
        }
        If dlgOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Using ts As New FENSALIXTransactionScope
                ' This table is loaded once and shared by every file. Licences imported from
                ' earlier files in the selection are already in it when later files are checked.
                Dim CurrentLicencesDataSet = FENSALIX_LicenceDataTable.LoadAllLicences
                For Each FileName In dlgOpen.FileNames
                    Try
                        Dim r = ImportFile(FileName, BrokenRules, CurrentLicencesDataSet, ctl)
                        ' Once any file returns Nothing, Result stays Nothing for the rest of the
                        ' loop and later counts are not summed.
                        If r Is Nothing Then
                            Result = Nothing
                        ElseIf Result IsNot Nothing Then
                            Result.LicencesImported += r.LicencesImported
                            Result.TotalLicences += r.TotalLicences
                        End If
                    Catch ex As Exception
                        ' A file that throws (for example, malformed XML) is recorded as a strict
                        ' rule and the loop moves on. That strict rule then stops the save for
                        ' every file in the selection.
                        BrokenRules.Add($"Could not import file '{FileName}' due to an error: {ex.Message}", EnforcementLevel.StrictEnforcement)
                    End Try
                Next
                ' Complete is reached only on this path, so any strict rule leaves the scope
                ' without completing and the table is not saved.
                If BrokenRules.IsAllValidAllowWarnings Then
                    CurrentLicencesDataSet.TableAdapter.Save(CurrentLicencesDataSet)
                    ts.Complete()
                End If
            End Using
        End If
        Return Result
    End Function
    Protected Overridable Function ImportFile(Filename As String, BrokenRules As FENSALIXBrokenRulesList, CurrentLicences As FENSALIX_LicenceDataTable, CallingControl As Control) As FENSALIXImportFileResult
        FENSALIXCheck.CheckNotBlank(Filename, "Filename")
        FENSALIXCheck.CheckNotNothing(BrokenRules, "BrokenRules")
        FENSALIXCheck.CheckNotNothing(CurrentLicences, "CurrentLicences")
        FENSALIXCheck.CheckNotNothing(CallingControl, "CallingControl")
        Dim ds = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LicenceDataTable)(Me)
        ' Prohibiting DTDs and clearing the resolver makes a file with a DOCTYPE fail to read, and
        ' no external resources are fetched.
        Dim ReaderSettings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
        Using Reader = XmlReader.Create(Filename, ReaderSettings)
            ds.ReadXml(Reader)
        End Using
        ' TotalLicences counts every row in the file before any checks, so it can exceed
        ' LicencesImported.
        Dim Result As New FENSALIXImportFileResult With
        {
            .LicencesImported = 0,
            .TotalLicences = ds.Count
        }
        ' The list from Validate becomes the base for this file. Any strict rule in it blocks the
        ' whole file at the later IsAllValidAllowWarnings check, while per-licence problems are
        ' only added as warnings.
        Dim BadLicences As FENSALIXBrokenRulesList = ds.Validate(True)
        ' All modules are loaded so each licence's ModuleCode can be matched case-insensitively
        ' further down.
        Dim Modules = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LicenceModuleDataTable)()
        Dim ModulesDV = FENSALIXDataViewDataSet.CreateDataView(Modules)
        ModulesDV.Columns.AddAllColumns()
        Modules.TableAdapter.Load(Modules, ModulesDV)
        ' A licence ID can be added here more than once; only membership is tested later.
        Dim InvalidLicences As New List(Of Guid)
        For Each Licence In ds
            Dim Result2 = ds.CheckIfLicenceAlreadyExists(Licence, CurrentLicences)
            If Result2 IsNot Nothing Then
                If Not Result2.IsAllValid Then
                    InvalidLicences.Add(Licence.LicenceID)
                    For Each OneError In Result2
                        BadLicences.Add("The licence '" & Licence.GetRowDescription & "' in file '" & FileName & "' has not been imported due to the following reason - " & OneError.Description, EnforcementLevel.WarningEnforcement)
                    Next
                End If
            End If
            ' An expired key reports its expiry date; any other status that is not Valid is
            ' reported as an invalid key.
            Dim OneStatus = FENSALIXLicence.GetLicenceStatus(Licence.ModuleCode, Licence.OrganisationCode, Licence.LicenceKey)
            If OneStatus.Status = FENSALIXLicenceStatus.LicenceStatus.Expired Then
                InvalidLicences.Add(Licence.LicenceID)
                BadLicences.Add(String.Format("The licence '" & Licence.GetRowDescription & "' in file '" & FileName & "' has not been imported due to the following reason - " & "The Licence Key '{0}' has expired - It expired on {1}", Licence.LicenceKey, OneStatus.ExpiryDate.Value), EnforcementLevel.WarningEnforcement)
            ElseIf OneStatus.Status <> FENSALIXLicenceStatus.LicenceStatus.Valid Then
                InvalidLicences.Add(Licence.LicenceID)
                BadLicences.Add(String.Format("The licence '" & Licence.GetRowDescription & "' in file '" & FileName & "' has not been imported due to the following reason - " & "The Licence Key '{0}' is invalid", Licence.LicenceKey), EnforcementLevel.WarningEnforcement)
            End If
            ' This is a warning only and the ID is not marked invalid, so the licence is still
            ' imported.
            If Not FENSALIX_ProductDataTable.IsModuleActive(Licence.ModuleCode, Licence.OrganisationCode) Then
                BadLicences.Add(String.Format("The licence '" & Licence.GetRowDescription & "' in file '" & FileName & "' has been imported however the module it relates to has been deactivated so the licence key will not work until you get an activation code from Fabrikam", Licence.LicenceKey), EnforcementLevel.WarningEnforcement)
            End If
            If Modules.Where(Function(r) String.Equals(r.ModuleCode, Licence.ModuleCode, StringComparison.OrdinalIgnoreCase)).FirstOrDefault Is Nothing Then
                InvalidLicences.Add(Licence.LicenceID)
                BadLicences.Add(String.Format("The licence '" & Licence.GetRowDescription & "' in file '" & FileName & "' has not been imported due to the following reason - " & "The Licence Module '{0}' is invalid", Licence.ModuleCode), EnforcementLevel.WarningEnforcement)
            End If
        Next
        ' Rows are copied only when the file has no strict rule, so one strict failure imports
        ' none of that file's licences.
        If BadLicences.IsAllValidAllowWarnings Then
            For Each Licence In ds
                If Not InvalidLicences.Contains(Licence.LicenceID) Then
                    ' The ID is checked against InvalidLicences before it is replaced, and each
                    ' imported copy gets a fresh Guid so it cannot clash with an existing row ID.
                    Licence.LicenceID = Guid.NewGuid
                    Licence.OrganisationDescription = ds.FindOrganisationDescription(Licence.OrganisationCode)
                    CurrentLicences.ImportRow(Licence)
                    Result.LicencesImported += 1
                End If
            Next
        End If
        ' Warnings are passed on even when licences were imported, which is what produces the
        ' "imported with warnings" message.
        BrokenRules.AddRange(BadLicences)
        Return Result
    End Function
End Class
''' <summary>
''' Carries the row count and the imported count for one file, or the sum over all files.
''' </summary>
Public Class FENSALIXImportFileResult
    Public Property TotalLicences As Integer
    Public Property LicencesImported As Integer
End Class
