' Common base for attachment commands owned by an attachment context panel. It supplies a fresh
' attachment table when none is given and limits visibility to details forms that have a context.
' Derived commands reach their panel through AttachmentPanel.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

<TypeConverter("System.ComponentModel.ExpandableObjectConverter")>
Public MustInherit Class CCCbaseAttachmentCommand
    Inherits CCCbaseCommand


    Protected Sub New()
        MyBase.New
    End Sub

    Protected Friend Overrides Sub Initialise(ByVal Table As CCCDataTable, ByVal AttachmentPanel As ICCCCommandOwner)
        If Table Is Nothing Then
            ' Callers may pass Nothing. A new attachment table is then created, so the base always
            ' receives a table.
            Table = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)()
        End If
        MyBase.Initialise(Table, AttachmentPanel)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        ' Each condition guards the next. AttachmentPanel is Nothing when the owner is not an
        ' attachment panel, and MyContext is checked before its type and details-form flag are
        ' read.
        If AttachmentPanel IsNot Nothing AndAlso AttachmentPanel.MyContext IsNot Nothing AndAlso _
                    CCCApplicationContext.GetContextType(AttachmentPanel.MyContext) = ContextType.HasContext AndAlso _
                    AttachmentPanel.MyContext.IsDetailsForm Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub AppContextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        OnPropertiesChanged()
    End Sub

    Protected ReadOnly Property AttachmentPanel As CCCAttachmentContextPanel
        Get
            ' TryCast yields Nothing rather than failing when the owner is some other type.
            Return TryCast(Owner, CCCAttachmentContextPanel)
        End Get
    End Property

End Class
