' Stands in for Windows Installer's automation object (ProgId WindowsInstaller.Installer), which the installer creates to
' find the products installed on the machine: they are the products the msiexec stand-in (Cmd) keeps in services.xml's
' store (ServiceStore.vb), each with its product code and name.
Imports System.Runtime.InteropServices

<ProgId("WindowsInstaller.Installer")>
Public Class Installer
    Implements Global.WindowsInstaller.Installer

    Private Shared Function Product(ByVal Code As String) As Xml.XmlElement
        For Each node As Xml.XmlElement In ServiceStore.Load().DocumentElement.SelectNodes("product")
            If node.GetAttribute("code") = Code Then Return node
        Next
        Throw New ArgumentException("Unknown product " & Code)
    End Function

    ''' <summary>
    ''' The installer reads a product's name as Item(code, "InstalledProductName").
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Product As String, ByVal Attribute As String) As String Implements Global.WindowsInstaller.Installer.ProductInfo
        Get
            If Attribute <> "InstalledProductName" Then Throw New ArgumentException("Unknown property " & Attribute)
            Return Installer.Product(Product).GetAttribute("name")
        End Get
    End Property

    Public ReadOnly Property Products As Global.WindowsInstaller.StringList Implements Global.WindowsInstaller.Installer.Products
        Get
            Dim codes As New ProductCodes
            For Each node As Xml.XmlElement In ServiceStore.Load().DocumentElement.SelectNodes("product")
                codes.Add(node.GetAttribute("code"))
            Next
            Return codes
        End Get
    End Property

End Class

Public Class ProductCodes
    Inherits List(Of String)
    Implements Global.WindowsInstaller.StringList

    Public Overloads Function GetEnumerator() As IEnumerator Implements Global.WindowsInstaller.StringList.GetEnumerator
        Return MyBase.GetEnumerator()
    End Function

    Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As String Implements Global.WindowsInstaller.StringList.Item
        Get
            Return MyBase.Item(Index)
        End Get
    End Property

End Class
