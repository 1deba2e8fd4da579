Partial Public Class FENSALIX_EmailAttachmentDataTable

End Class
