Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports System.Text
Imports System.Windows.Forms
''' <summary>
''' Finish step of the setup wizard: on arrival it writes a summary that depends on whether
''' MyWizard.InstallErrors holds any entry and whether this was a new install, and it shows the
''' logging group only when a failure was recorded.
''' </summary>
Public Class basestepFinish
    Inherits EvlaVan.TorreNo.baseSetupWizardStep

#Region " Properties "

    'Determine the task name that failed
    Protected ReadOnly Property TaskNameThatFailed() As String
        Get
            ' A failure exists exactly when TaskException finds a value in InstallErrors; with no
            ' entries the sentinel "Success" is returned, which ShowHideLogInfoGroupBox tests for.
            If Me.TaskException IsNot Nothing Then
                Dim TaskName As String = ""
                ' Only the first key the collection enumerates is used; after a failure in
                ' basestepPerformUpdate the collection holds a single entry, so that entry's key
                ' is the one returned.
                For Each Task As String In Me.MyWizard.InstallErrors.Keys
                    TaskName = Task
                    Exit For
                Next
                Return TaskName
            Else
                Return "Success"
            End If
        End Get
    End Property

    'Determine the exception that has occured
    Protected ReadOnly Property TaskException() As Exception
        Get
            Dim Result As Exception = Nothing
            ' Takes the first stored exception and stops; an empty InstallErrors leaves Result as
            ' Nothing, which TaskNameThatFailed reads as success.
            For Each Ex As Exception In MyWizard.InstallErrors.Values
                Result = Ex
                Exit For
            Next
            Return Result
        End Get
    End Property

#End Region

#Region " Overriden Methods "

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Both calls read InstallErrors, so they must run after the perform-update step has filled
        ' or cleared it.
        SetSummaryText()
        ShowHideLogInfoGroupBox()
    End Sub

#End Region

#Region " Private Functions and subs "

    Protected Overridable Sub SetSummaryText()
        'Set the summary text to show the current step in the wizard
        Dim SummaryText As New StringBuilder
        ' The error wording is chosen whenever at least one entry exists; for example, one entry
        ' after an upgrade produces "<ProductName> upgrade to version <Version> encountered errors
        ' which require attention."
        If MyWizard.InstallErrors IsNot Nothing AndAlso MyWizard.InstallErrors.Count > 0 Then
            'Last step has errors...
            If MyWizard.Install.IsNewInstall Then
                SummaryText.AppendFormat("{0} version {1} encountered installation errors which require attention.", MyWizard.Install.ProductName, MyWizard.Install.Version)
                SummaryText.AppendLine()
                SummaryText.AppendLine("One or more of the selected components may have not been installed correctly or not did not attempt to install.")
            Else
                SummaryText.AppendFormat("{0} upgrade to version {1} encountered errors which require attention.", MyWizard.Install.ProductName, MyWizard.Install.Version)
                SummaryText.AppendLine()
                SummaryText.AppendLine("One or more of the selected components may have not been upgraded correctly or not did not attempt to upgrade.")
            End If

            SummaryText.AppendLine()
            SummaryText.AppendLine("Please read any summary provided below for specific details.")
        Else
            If MyWizard.Install.IsNewInstall Then
                SummaryText.AppendFormat("{0} version {1} has been successfully installed.", MyWizard.Install.ProductName, MyWizard.Install.Version)
            Else
                SummaryText.AppendFormat("{0} has been successfully upgraded to version {1}.", MyWizard.Install.ProductName, MyWizard.Install.Version)
            End If
            SummaryText.AppendLine()
            SummaryText.AppendLine("Please read any summary provided below for specific details.")
        End If
        ' The label is rebuilt on every arrival, so returning to this step replaces the previous
        ' summary rather than appending to it.
        lblSuccess.Text = SummaryText.ToString
    End Sub

    Protected Overridable Sub ShowHideLogInfoGroupBox()
        If TaskNameThatFailed IsNot Nothing Then
            Try
                ' Only the text before the first colon is compared; a key of "Copy files: step 2"
                ' becomes "Copy files", which is not "Success", so the log location is shown.
                Dim Value As String = TaskNameThatFailed.Split(":"c)(0)
                If Not Value.Equals("Success") Then
                    ' The log location and the open-folder image are filled in only on the failure
                    ' path, where the group becomes visible.
                    Dim strLoc As String = FENSALIXApplicationLoggingLibrary.ApplicationLogLocation
                    Me.lblLogFileLocation.Text = strLoc
                    Me.btnOpenfolder.Image = BrivaBexResourcesLibrary.OpenFile
                    Me.grpLogging.Visible = True
                Else
                    Me.grpLogging.Visible = False
                End If
            Catch ex As Exception
                Me.grpLogging.Visible = False
            End Try
        Else
            Me.grpLogging.Visible = False
        End If
    End Sub

    Private Sub btnOpenfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenfolder.Click
        OpenApplicationLogLocation()
    End Sub

    'Annoyingly MS have disabled the ability to simply click a link to open a file.  So we trying and open the directory path.Yuk!
    'Hopefully, the running user has the permissions to view the folder!
    Protected Overridable Sub OpenApplicationLogLocation()

        ' Len returns 0 for Nothing as well as for an empty string, so with no log location
        ' nothing is opened.
        Dim strLoc As String = FENSALIXApplicationLoggingLibrary.ApplicationLogLocation
        If Len(strLoc) > 0 Then
            ' The location is a file path, so only its folder is opened; for example,
            ' "C:\Logs\app.log" becomes "C:\Logs", and Process.Start opens that folder through the
            ' shell.
            strLoc = System.IO.Path.GetDirectoryName(strLoc)
            System.Diagnostics.Process.Start(strLoc)
        End If
    End Sub

#End Region

End Class
