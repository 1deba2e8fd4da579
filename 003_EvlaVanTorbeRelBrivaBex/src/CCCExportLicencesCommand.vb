' Grid command that writes the selected licence rows to an XML file the user picks. GetIsEnabled
' allows it only when rows are selected. ExecuteCore runs ExportLicences inside an execution
' context, reloads the grid, and then shows one of three messages depending on the returned
' broken-rules list: a warning dialog, an error dialog, or a fading success notice. ExportLicences
' copies the selected rows into a new licence table and writes it with WriteXml, recording any
' exception as a strict broken rule instead of letting it escape.
Imports System.Windows.Forms

Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCExportLicencesCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' The Keys flags are OR-ed into a single value, so the shortcut is Ctrl+Alt+E.
    ''' </summary>
    Public Sub New(ByVal CommandDescription As String)
        Me.SetProperties("Export...", CommandDescription, BrivaBexResourcesLibrary.Export,
                         Keys.E Or Keys.Control Or Keys.Alt)
    End Sub

    Public Sub New()
        MyClass.New("Export the selected licence(s) to a file")
    End Sub

    Protected Overridable ReadOnly Property SelectedRow As CCC_LicenceRow
        Get
            Return CType(Grid.SelectedRow, CCC_LicenceRow)
        End Get
    End Property

    ''' <summary>
    ''' With several rows selected, the base result stands unchanged. With exactly one row, the
    ''' selected row must also be non-Nothing. With no selection, the command is disabled.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim isEnabled As Boolean = MyBase.GetIsEnabled()

        If Not Grid.AreMultipleRecordsSelected Then
            If Grid.IsSingleRecordSelected Then
                isEnabled = isEnabled And SelectedRow IsNot Nothing
            Else
                isEnabled = False
            End If
        End If
        Return isEnabled
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        Using New CCCExecutionContext("Exportccclicence")
            Dim ctlErrs As CCCBrokenRulesList = Me.ExportLicences(ctl)

            ' The grid is reloaded even when the dialog was cancelled or the write failed.
            Grid.ReloadListToShowChangedData()

            ' A list containing only warnings fails the strict check but passes the
            ' warnings-allowed check, so it lands here. Any other invalid list falls through to
            ' the error branch.
            If (Not CCCBrokenRulesList.GetRulesAreAllValid(ctlErrs) AndAlso
            CCCBrokenRulesList.GetRulesAreAllValidAllowWarnings(ctlErrs)) Then
                CCCMessagePresentation.ShowMessage("Licence(s) successfully exported. However at least one warning was produced; " & vbCrLf & ctlErrs.GetBrokenRulesText(),
                                                   "Successfully Exported with Warnings", ctl.FindForm(),
                                                   ctl, MessageIconType.WarningMessage, MessageType.DialogMessage)
            ElseIf (Not CCCBrokenRulesList.GetRulesAreAllValid(ctlErrs)) Then
                CCCMessagePresentation.ShowMessage("Licence(s) failed to export; " & vbCrLf & ctlErrs.GetBrokenRulesText(),
                                                   "Failed To Export", ctl.FindForm(),
                                                   ctl, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            Else
                CCCMessagePresentation.ShowMessage("Licence(s) successfully exported.", "Successfully Exported", ctl.FindForm(),
                                                   ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End Using
    End Sub

    Protected Overridable Function ExportLicences(ByVal ctl As System.Windows.Forms.Control) As CCCBrokenRulesList
        'here we will write to file...
        Dim ctlErrs As New CCCBrokenRulesList
        Dim s As SaveFileDialog = New SaveFileDialog

        s.Title = "Please select a file path to export licence(s) to..."
        s.FileName = CCCEnvironmentLibrary.ApplicationInfo_ProductName & " Licences.ccclic.xml"
        s.DefaultExt = "ccclic.xml"
        s.Filter = "Licence Files (*.ccclic.xml)|*.ccclic.xml"

        ' If the dialog is cancelled, nothing is written and the returned list is empty.
        If s.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' ImportRow copies each selected row into this separate table, leaving the grid's
                ' own rows untouched.
                Dim dt As CCC_LicenceDataTable = CCCObjectFactory.CreateObject(Of CCC_LicenceDataTable)(Me)

                If Grid.IsSingleRecordSelected Then
                    dt.ImportRow(SelectedRow)
                ElseIf Grid.AreMultipleRecordsSelected Then
                    For Each row As CCC_LicenceRow In Grid.SelectedRows
                        dt.ImportRow(row)
                    Next
                End If

                dt.WriteXml(s.FileName)
            Catch ex As Exception
                ' The file name and exception message are kept for the dialog text, and the error
                ' is recorded at strict enforcement instead of being rethrown.
                ctlErrs.Add("Could not export file '" & s.FileName & "' due to an error: " & ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
        End If

        Return ctlErrs
    End Function
End Class
