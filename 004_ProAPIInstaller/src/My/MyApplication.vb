' Runs on application startup to install the library's startup object and initialise the
' application with the executing assembly. Any exception shows its message in a dialog, cancels
' startup and hides the splash screen if one is showing.
Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel
Imports EvlaVan.TorreNo

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try

                '*****Required for BrivaBexLibrary.InitialiseApplication in .NET 2.0

                BrivaBex.BrivaBexLibrary.ApplicationStartup = VallaDor.FENSALIXObjectFactory.CreateObject(Of DeploymentApplicationStartup)()

                ' The executing assembly is passed for both assembly arguments of
                ' InitialiseApplication.
                Dim currAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                BrivaBex.BrivaBexLibrary.InitialiseApplication(Me, currAssembly, currAssembly)

            Catch ex As Exception
                BrivaBex.FENSALIXMessagePresentation.ShowMessage(ex.Message, "Exiting Setup", Nothing, Nothing, BrivaBex.MessageIconType.NoIconMessage, BrivaBex.MessageType.DialogMessage)
                e.Cancel = True
                If Not SplashScreen Is Nothing Then
                    Me.HideSplashScreen()
                End If

            End Try
        End Sub

    End Class

End Namespace
