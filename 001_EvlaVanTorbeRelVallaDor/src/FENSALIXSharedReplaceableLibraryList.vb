''' <summary>
''' Collects types deriving from the open generic CCCbaseSharedReplaceableLibrary, excluding that
''' generic definition itself and anything inheriting FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIXSharedReplaceableLibraryList
    Inherits List(Of Type)

    Public Sub AddIfRequired(typ As Type)
        If FENSALIXTypeLibrary.IsSameOrInheritedFromRawGeneric(typ, GetType(CCCbaseSharedReplaceableLibrary(Of ))) AndAlso Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(typ, GetType(DataAccess.FENSALIXDataTableAdapter)) AndAlso typ IsNot GetType(CCCbaseSharedReplaceableLibrary(Of )) Then
            MyBase.Add(typ)
        End If
    End Sub

End Class
