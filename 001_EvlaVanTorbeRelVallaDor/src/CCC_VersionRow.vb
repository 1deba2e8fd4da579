Partial Public Class CCC_VersionRow
    Public Function IsMainVersionSameOrGreater(ByVal VersionFromScript As String) As Boolean
        ' Only major and minor are compared, as text such as "3.2"; build and revision are
        ' ignored.
        Dim thisVersion = $"{MajorVersion.ToString}.{MinorVersion.ToString}"
        Return VersionFromScript >= thisVersion
    End Function
End Class
