' Declares late-bound COM interfaces for part of the MSHTML document object model in the global
' mshtml namespace. Each interface is InterfaceIsIDispatch, so calls go through IDispatch by each
' member's DispId rather than by declaration order, which lets only the needed members be
' declared. A document leads to its body or its selection, and a range created from the selection
' can paste HTML through IHTMLTxtRange.
Imports EvlaVan.TorbeRel.BrivaBex
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Namespace Global.mshtml
<ComImport, Guid("332C4425-26CB-11D0-B483-00C04FD90119"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IHTMLDocument2
    Inherits IHTMLDocument


    <DispId(1004)> _
    ReadOnly Property body() As <MarshalAs(UnmanagedType.Interface)> IHTMLElement

    <DispId(1017)> _
    ReadOnly Property selection() As <MarshalAs(UnmanagedType.Interface)> IHTMLSelectionObject


    ''' <summary>
    ''' ParamArray lets a single call pass any number of values to be written into the document.
    ''' </summary>
    <DispId(1054)> _
    Sub write(<[In]()> ByVal ParamArray psarray() As [Object])

End Interface

<ComImport, Guid("3050F1FF-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IHTMLElement

    ' innerText
    <DispId(-2147417085)> _
    Property innerText() As <MarshalAs(UnmanagedType.BStr)> String
    ' outerHtml
    <DispId(-2147417084)> _
    Property outerHTML() As <MarshalAs(UnmanagedType.BStr)> String
    ' all
    <DispId(-2147417074)> _
    ReadOnly Property all() As <MarshalAs(UnmanagedType.IDispatch)> Object

End Interface

<ComImport(), System.Reflection.DefaultMember("item"), System.Runtime.InteropServices.Guid("3050F21F-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IHTMLElementCollection
    Inherits IEnumerable


    ''' <summary>
    ''' DispId -4 is the standard enumerator id, and the custom marshaler wraps the returned
    ''' IEnumVARIANT as a .NET IEnumerator so that For Each works over the collection.
    ''' </summary>
    <DispId(-4)> _
    Overloads Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator

    ''' <summary>
    ''' DispId 0 is the default member, which matches the DefaultMember attribute; both arguments
    ''' are optional and are passed as VARIANTs.
    ''' </summary>
    <DispId(0)> _
    Function item(<[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal name As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal index As Object) As <MarshalAs(UnmanagedType.IDispatch)> Object
End Interface


<ComImport(), Guid("3050F25A-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IHTMLSelectionObject
    ''' <summary>
    ''' The result is late-bound because the kind of range depends on the selection, so read type
    ''' before casting it.
    ''' </summary>
    <DispId(1001)> _
    Function createRange() As <MarshalAs(UnmanagedType.IDispatch)> [Object]

    <DispId(1004)> _
    ReadOnly Property type() As <MarshalAs(UnmanagedType.BStr)> String
End Interface

<ComImport(), Guid("3050F220-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface IHTMLTxtRange
    <DispId(1026)> _
    Sub pasteHTML(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal html As String)
End Interface
End Namespace
