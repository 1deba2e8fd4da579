Imports EvlaVan.TorbeRel

Namespace My

    ''' <summary>
    ''' Starts as the installer program (004) does: BrivaBex's start-up with the deployment start-up, then the wizard.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New ExampleWizard
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                BrivaBex.BrivaBexLibrary.ApplicationStartup = VallaDor.FENSALIXObjectFactory.CreateObject(Of DeploymentApplicationStartup)()
                Dim currAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                BrivaBex.BrivaBexLibrary.InitialiseApplication(Me, currAssembly, currAssembly)
            Catch ex As Exception
                BrivaBex.FENSALIXMessagePresentation.ShowMessage(ex.Message, "Exiting Setup", Nothing, Nothing, BrivaBex.MessageIconType.NoIconMessage, BrivaBex.MessageType.DialogMessage)
                e.Cancel = True
            End Try
        End Sub

    End Class

End Namespace
