' Implements the toolbar command that writes a report export to a file the user picks.
' ExecuteInnerCore checks the view data sets, fills an empty user view with default columns,
' builds a suggested file name from the sanitized report name plus the export extension, and
' passes the chosen path to the export library before showing a fading success message.
' LogFeatureUsage records an Export usage entry, and GetIsVisible shows the command only for
' export-flagged reports when reporting is enabled.
Imports EvlaVan.TorbeRel.VallaDor
Imports System

Public Class FENSALIXExportSaveAsCommand
  Inherits CCCbaseReportToolbarCommand

  Public Sub New()
    SetProperties("Save Export As", "Save the Export to a file", BrivaBexResourcesLibrary.Toolbar_SaveExport)
  End Sub

  Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
    FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")
    FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")
    FENSALIXCheck.CheckNotNothing(UserViewDataSource, "UserViewDataSource")

    '' If the user view has no columns adds all the result columns (Shared Report) to it
    If UserViewReport.Columns.Count = 0 Then
      UserViewReport.Columns.AddDefaultColumns()
    End If

    Dim FileName As String = Report.Report(0).ReportName
    FileName = FENSALIXGeneralRegExLibrary.SanitizeStringForFileName(FileName)

    Dim ReportType As String = FENSALIXExportLibrary.GetFileExtension(Report)

    Dim FN As String
    Using SFD As SaveFileDialog = New SaveFileDialog()
    ' Example: a sanitized name of "Q1 Sales" and an extension of "csv" give the suggested name
    ' "Q1 Sales.csv" and the filter "csv file (*.csv)|*.csv|All files (*.*)|*.*".
    SFD.FileName = FileName & "." & ReportType
    SFD.CheckPathExists = True
    ' Any exception from setting AutoUpgradeEnabled is swallowed, so the dialog is still shown.
    Try
      SFD.AutoUpgradeEnabled = True
    Catch ex As Exception
    End Try
    SFD.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    SFD.DefaultExt = ReportType
    SFD.Filter = ReportType & " file (*." & ReportType & ")|*." & ReportType & "|All files (*.*)|*.*"
    SFD.Title = "Save Export as..."
    ' The dialog is parented to the form hosting ctl; cancelling it skips both the export and the
    ' success message.
    If SFD.ShowDialog(ctl.FindForm()) = System.Windows.Forms.DialogResult.OK Then
      FN = SFD.FileName

      FENSALIXExportLibrary.GenerateExportToFile(Report, UserViewReport, UserViewDataSource, FN, Me.Toolbar.PreventDefaultViewsLoading)

      FENSALIXMessagePresentation.ShowMessage("Exported file '" & FN & "'", "Export Success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
    End If
    End Using

  End Sub

  Protected Overrides Sub LogFeatureUsage(ByVal Report As FENSALIXReportDataSet)
    MyBase.LogFeatureUsage(Report)
    'Feature Usage
    Dim FeatureUsageLibrary As FENSALIXFeatureUsageLibrary = FENSALIXObjectFactory.CreateObject(Of FENSALIXFeatureUsageLibrary)(Me)
    ' Start and end are both taken at log time, so the entry marks the moment of use rather than a
    ' measured duration.
    FeatureUsageLibrary.StartTime = FENSALIXDateTimeLibrary.Now
    FeatureUsageLibrary.EndTime = FENSALIXDateTimeLibrary.Now
    FeatureUsageLibrary.LogFeatureUsage(Report.Report(0).ReportName, FeatureUsageType.Export)
  End Sub

#Region "Show/Hide & Enabled/Disabled Logic"

  Public Overrides Function GetIsVisible() As Boolean
    Dim result As Boolean = MyBase.GetIsVisible()

    ' When IsVisible is false the result is False whatever the base returned.
    If IsVisible Then
      ' A report whose IsExport is null counts as not exportable.
      result = result AndAlso Me.Toolbar.ReportDataRow.IsExport.HasValue AndAlso Me.Toolbar.ReportDataRow.IsExport.Value

      result = result AndAlso FENSALIXFeatures.IsReportingEnabled
    Else
      result = False
    End If

    Return result
  End Function

#End Region

End Class
