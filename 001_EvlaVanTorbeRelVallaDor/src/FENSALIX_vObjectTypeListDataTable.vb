Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Both constructors implicitly run the base constructor, which builds the column. The Boolean
''' is never read; it only gives a signature that is not marked obsolete.
''' </summary>
Public Class FENSALIX_vObjectTypeListDataTable
    Inherits baseFENSALIX_vObjectTypeListDataTable

    ''' <summary>
    ''' This contructor is obsolete, please use xxxx to create this type to create this object
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' THIS OVERLOAD IGNORES OBSOLETE. This constructor is used by xxxx when creating this object
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Does nothing by default, so the view is left unchanged unless an override supplies
    ''' lookup-specific changes.
    ''' </summary>
    Public Overridable Sub UpdateDataViewForLookup(table As FENSALIX_vObjectTypeListDataTable, view As FENSALIXDataViewDataSet)

    End Sub
End Class
