Partial Public Class CCC_EmailAttachmentDataTable

End Class
