''' <summary>
''' A list of sub attachments that will be attached to the PDF once rendered
''' </summary>
Public Class FENSALIXSubAttachmentsToAttach
    ''' <summary>
    ''' Items are kept in the order added. Nothing checks for duplicates, so the same EmailID and
    ''' FileID pair can appear more than once.
    ''' </summary>
    Private m_lstSubAttachments As List(Of FENSALIXSubAttachmentsToAttachItem)

    Public Sub New()
        Me.m_lstSubAttachments = New List(Of FENSALIXSubAttachmentsToAttachItem)
    End Sub

    ''' <summary>
    ''' Clears the list completely
    ''' </summary>
    Public Sub Clear()
        Me.m_lstSubAttachments.Clear()
    End Sub

    ''' <summary>
    ''' Registers a PDF sub attachment onto the message
    ''' </summary>
    ''' <param name="EmailID">The email from which the sub attachment originates</param>
    ''' <param name="FileID">The file to include from this email</param>
    Public Sub AddSubAttachment(ByVal EmailID As Guid, ByVal FileID As Guid)
        Dim SubAttach As FENSALIXSubAttachmentsToAttachItem
        SubAttach = New FENSALIXSubAttachmentsToAttachItem With {.EmailID = EmailID, .FileID = FileID}
        Me.m_lstSubAttachments.Add(SubAttach)
    End Sub

    ''' <summary>
    ''' Registers a list of sub attachments on to this list
    ''' </summary>
    ''' <param name="SubAttachmentsToAttach">The items to register</param>
    Public Sub AddRange(ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach)
        ' A Nothing list adds nothing and raises no error.
        If SubAttachmentsToAttach Is Nothing = True Then
            Exit Sub
        End If

        ' The upper bound is read once, when the loop starts. Passing this same list therefore
        ' copies each item once and still ends. Each pair goes in as a new item, so the two lists
        ' never share item objects.
        For i As Integer = 0 To SubAttachmentsToAttach.Count - 1
            Dim item As FENSALIXSubAttachmentsToAttachItem
            item = SubAttachmentsToAttach.Item(i)
            Me.AddSubAttachment(item.EmailID, item.FileID)
        Next
    End Sub

    ''' <summary>
    ''' Returns the number of sub attachments
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Me.m_lstSubAttachments.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the attachment at the specified position
    ''' </summary>
    ''' <param name="i">The 0 based position of the item to fetch</param>
    Default Public ReadOnly Property Item(ByVal i As Integer) As FENSALIXSubAttachmentsToAttachItem
        Get
            ' An empty list fails here with "No items" before the range check runs.
            FENSALIXCheck.CheckCondition(Me.Count > 0, "No items")
            FENSALIXCheck.CheckWithinRange(0, Me.Count - 1, i, "i")
            Return Me.m_lstSubAttachments.Item(i)
        End Get
    End Property
    ''' <summary>
    ''' Removes an item from the list
    ''' </summary>
    ''' <param name="i">The 0 based position of the item to remove</param>
    Public Sub RemoveAt(ByVal i As Integer)
        ' Removing an item moves every later item down one position.
        FENSALIXCheck.CheckCondition(Me.Count > 0, "No items")
        FENSALIXCheck.CheckWithinRange(0, Me.Count - 1, i, "i")
        Me.m_lstSubAttachments.RemoveAt(i)
    End Sub

End Class

Public Class FENSALIXSubAttachmentsToAttachItem

    ''' <summary>
    ''' The ID of the email from which the attachment come
    ''' </summary>
    Public Property EmailID As Guid

    ''' <summary>
    ''' The file ID
    ''' </summary>
    Public Property FileID As Guid
End Class
