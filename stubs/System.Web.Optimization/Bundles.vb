' Stands in for ASP.NET Web Optimization (System.Web.Optimization, package Microsoft.AspNet.Web.Optimization, not
' served here): the bundle table, style bundles and Styles.Render, the members ProAPI calls. A bundle renders as one
' link per included file, unminified, as the real one does with optimizations off.
Imports System.Web

''' <summary>
''' A named group of files served together.
''' </summary>
Public Class Bundle
    Public ReadOnly Property Path As String
    Public ReadOnly Property Files As New List(Of String)

    Public Sub New(virtualPath As String)
        Path = virtualPath
    End Sub

    Public Function Include(ParamArray virtualPaths As String()) As Bundle
        Files.AddRange(virtualPaths)
        Return Me
    End Function
End Class

Public Class StyleBundle
    Inherits Bundle

    Public Sub New(virtualPath As String)
        MyBase.New(virtualPath)
    End Sub
End Class

Public Class BundleCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Bundle)

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Protected Overrides Function GetKeyForItem(item As Bundle) As String
        Return item.Path
    End Function
End Class

Public NotInheritable Class BundleTable
    Public Shared ReadOnly Property Bundles As New BundleCollection()
End Class

Public NotInheritable Class Styles
    ''' <summary>
    ''' A link tag for each file of each named bundle; a path that names no bundle is linked as it is.
    ''' </summary>
    Public Shared Function Render(ParamArray paths As String()) As IHtmlString
        Dim html As New System.Text.StringBuilder()
        For Each bundlePath In paths
            Dim files As IEnumerable(Of String) = If(BundleTable.Bundles.Contains(bundlePath), BundleTable.Bundles(bundlePath).Files, {bundlePath})
            For Each file In files
                html.AppendFormat("<link href=""{0}"" rel=""stylesheet""/>", HttpUtility.HtmlAttributeEncode(VirtualPathUtility.ToAbsolute(file))).AppendLine()
            Next
        Next
        Return New HtmlString(html.ToString())
    End Function
End Class
