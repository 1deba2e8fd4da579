''' <summary>
''' More of CCCDataTable: the members its callers use that the class does not hold elsewhere.
''' </summary>
Partial Public Class CCCDataTable

    ''' <summary>
    ''' The table as the typed table T: the same table when it already is one, otherwise a new T
    ''' (for the same user) holding a copy of its rows.
    ''' </summary>
    Public Shared Function CreateTypedDataTable(Of T As CCCDataTable, R As CCCDataRow)(ByVal Data As CCCDataTable) As T
        Dim Typed As T = TryCast(Data, T)
        If Typed IsNot Nothing OrElse Data Is Nothing Then Return Typed
        Typed = CCCObjectFactory.CreateObject(Of T)(Data)
        Typed.UserProps = Data.UserProps
        Typed.Merge(Data, False, MissingSchemaAction.Ignore)
        Return Typed
    End Function

End Class
