''' <summary>
''' Specializes the generic base details form for FENSALIX_DataSource_LinkRow rows and
''' FENSALIXDataSet, adding no members of its own.
''' </summary>
Public Class FENSALIXDataSourceLinkDetailsFormInner
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_DataSource_LinkRow, VallaDor.FENSALIXDataSet)
End Class
