''' <summary>
''' The compiler's overload priority attribute, which .NET Framework 4.8 does not carry (the
''' compiler reads it by name). Callers pass Nothing for the trailing optional arguments of
''' GetDataSource/FindDataSource and DoesUserHavePermission, which fits two overloads that do the
''' same; the priority picks the shorter one.
''' </summary>
Namespace Global.System.Runtime.CompilerServices
    <AttributeUsage(AttributeTargets.Method Or AttributeTargets.Constructor Or AttributeTargets.Property, AllowMultiple:=False, Inherited:=False)>
    Friend NotInheritable Class OverloadResolutionPriorityAttribute
        Inherits Attribute

        Public Sub New(ByVal priority As Integer)
            Me.Priority = priority
        End Sub

        Public ReadOnly Property Priority As Integer
    End Class
End Namespace
