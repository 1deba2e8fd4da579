Namespace My

    ''' <summary>
    ''' Starts BrivaBex the way its hosts do: pre-login (config, database, upgrade, settings), then login.
    ''' The main form opens only when both succeed.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                ' The system settings saved in the database (the System Settings screen) apply at start,
                ' among them the logon type: application logon through the login form unless they say otherwise.
                FENSALIXFeatures.UseTorbeRelSettings = True
                ' No assembly of this host ends in "Business": this one holds its business side too.
                Dim currAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                BrivaBexLibrary.InitialiseApplication(Me, currAssembly, currAssembly)
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowMessage(ex.Message, "Exiting", Nothing, Nothing, MessageIconType.NoIconMessage, MessageType.DialogMessage)
                e.Cancel = True
            End Try
        End Sub

    End Class

End Namespace
