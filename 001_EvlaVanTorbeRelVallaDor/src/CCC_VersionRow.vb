Partial Public Class CCC_VersionRow
    Public Function IsMainVersionSameOrGreater(ByVal VersionFromScript As String) As Boolean
        ' Only this row's major and minor, such as "3.2", are compared, part by part as numbers;
        ' its build and revision are ignored.
        Dim thisVersion = $"{MajorVersion.ToString}.{MinorVersion.ToString}"
        Return New FENSALIXVersion(VersionFromScript) >= New FENSALIXVersion(thisVersion)
    End Function
End Class
