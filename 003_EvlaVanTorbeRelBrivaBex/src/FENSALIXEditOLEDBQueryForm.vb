' Dialog for entering an OLEDB query and trying it against a connection before accepting it.
' Initialise supplies the connection type. The test button passes the query text to the connection
' library and reports any broken rules, while OK and Cancel only set DialogResult and close the
' form.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXEditOLEDBQueryForm

    Private m_ConnectionType As CCCOLEDBBaseConnectionType = Nothing

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Initialise(ByVal ConnectionType As CCCOLEDBBaseConnectionType)

        FENSALIXCheck.CheckNotNothing(ConnectionType, "ConnectionType")

        m_ConnectionType = ConnectionType

    End Sub

    Private Sub btnTestQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestQuery.Click

        Dim objBrokenRules As FENSALIXBrokenRulesList

        ' Without an earlier Initialise call, the test button does nothing.
        If Not m_ConnectionType Is Nothing Then

            objBrokenRules = CCCOLEDBConnectionLibrary.TestQueryOrTable(m_ConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query, txtQuery.Text)

            ' A Nothing result counts as success, the same as a list in which every rule is valid.
            If Not objBrokenRules Is Nothing AndAlso objBrokenRules.IsAllValid = False Then

                FENSALIXMessagePresentation.ShowMessage(objBrokenRules.GetBrokenRulesText(), "Could Not Run Query", Me, btnTestQuery, MessageIconType.ErrorMessage, MessageType.DialogMessage)

            Else
                FENSALIXMessagePresentation.ShowMessage("Query successfully run", "Test Complete", Me, btnTestQuery, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If

        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
