' Declares late-bound (IDispatch) COM interfaces for the Windows Installer automation object, so
' managed code can list installed products and read a product's attributes. Products returns a
' StringList, and For Each over it goes through the DispId -4 enumerator, which a custom marshaler
' converts to a .NET IEnumerator.
Option Strict On
Option Explicit On

Imports EvlaVan.TorreNo
Imports System.Runtime.InteropServices

Namespace Global.WindowsInstaller
<ComImport(), _
Guid("000C1090-0000-0000-C000-000000000046"), _
InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Installer

    ''' <summary>
    ''' Because this property is Default, installer(productCode, attributeName) reads one attribute
    ''' string directly.
    ''' </summary>
    <DispId(18)> _
    Default ReadOnly Property ProductInfo(<[In](), MarshalAs(UnmanagedType.BStr)> _
                         ByVal Product As String, _
                         <[In](), MarshalAs(UnmanagedType.BStr)> _
                         ByVal Attribute As String) As String

    <DispId(35)> _
    ReadOnly Property Products() As StringList

End Interface

<ComImport(), _
Guid("000C1095-0000-0000-C000-000000000046"), _
InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface StringList
    Inherits IEnumerable

    ''' <summary>
    ''' DispId -4 is the standard COM new-enum member.
    ''' </summary>
    <DispId(-4)> _
    Overloads Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> System.Collections.IEnumerator
    <DispId(0)> _
    Default ReadOnly Property Item(ByVal Index As Integer) As String

End Interface

End Namespace
