''' <summary>
''' Lets a user edit a copy of another edit box's text and writes it back only on OK. Initialise
''' must run first to set the target box and copy its text. Help lookups add the calling form's
''' default data source IDs and contexts.
''' </summary>
Public Class CCCTextEditForm

    Public Sub Initialise(Textbox As CCCEditBox, Caption As String)
        Me.Textbox = Textbox
        Me.CccEditBox1.Text = Textbox.Text
        ' An empty caption leaves the title as is; a caption of "Notes" turns "Edit" into "Edit
        ' (Notes)".
        If Len(Caption) > 0 Then
            Me.Text &= " (" & Caption & ")"
        End If
    End Sub

    Property Textbox As CCCEditBox

    Protected Overrides Sub OnOKClick()
        MyBase.OnOKClick()
        ' Cancel skips this copy, so the target box keeps its text.
        Textbox.Text = CccEditBox1.Text
    End Sub
    Protected Overrides Sub OnCancelClick()
        MyBase.OnCancelClick()
    End Sub

    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        Dim list = New List(Of Guid)
        Dim Parent As ICCCApplicationContext = CallingForm
        If Parent IsNot Nothing Then
            list.AddRange(CCCHelpContextPanel.GetContextDefaultDataSourceIDs(Parent))
        End If
        ' Empty when there is no calling form.
        Return list
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Dim list = New List(Of String)
        Dim Parent As ICCCApplicationContext = CallingForm
        If Parent IsNot Nothing Then
            list.AddRange(CCCHelpContextPanel.GetHelpDefaultContexts(Parent))
        End If
        Return list
    End Function
End Class
