Public Class FENSALIXTypeLibrary
    Private Shared m_StringType As Type = GetType(String)
    Private Shared m_IntegerType As Type = GetType(Integer)
    Private Shared m_SingleType As Type = GetType(Single)
    Private Shared m_DoubleType As Type = GetType(Double)
    Private Shared m_BooleanType As Type = GetType(Boolean)
    Private Shared m_TimespanType As Type = GetType(TimeSpan)
    Private Shared m_GuidType As Type = GetType(Guid)
    Private Shared m_DateType As Type = GetType(Date)
    Private Shared m_ByteType As Type = GetType(Byte)
    Private Shared m_DecimalType As Type = GetType(Decimal)
    Private Shared m_ByteArrayType As Type = GetType(Byte())

    ''' <summary>
    ''' Returns True if the object being compared (by its type) is either of the ParentType or is Inherited from it. Returns False, otherwise.
    ''' </summary>
    ''' <param name="TypeOfObject">The Type object to compare.</param>
    ''' <param name="ParentType">The Type object to compare against.</param>
    ''' <remarks>This works for non-generic types</remarks>
    Public Shared Function IsSameOrInheritedFrom(ByVal TypeOfObject As Type, ByVal ParentType As Type) As Boolean
        ' IsSubclassOf is False for the type itself and for interfaces, hence the identity
        ' check. An interface ParentType matches only when it is the same type.
        Return TypeOfObject Is ParentType OrElse TypeOfObject.IsSubclassOf(ParentType)
    End Function

    ''' <summary>
    ''' Returns True if the object being compared (by its type) is either of the ParentType or is Inherited from it. Returns False, otherwise.
    ''' </summary>
    ''' <param name="ObjectToCompare">The Object to compare.</param>
    ''' <param name="ParentType">The Type object to compare against.</param>
    ''' <remarks>This works for non-generic types</remarks>
    Public Shared Function IsSameOrInheritedFrom(ByVal ObjectToCompare As Object, ByVal ParentType As Type) As Boolean
        ' ObjectToCompare must not be Nothing, since calling GetType on Nothing throws a
        ' NullReferenceException.
        Return IsSameOrInheritedFrom(ObjectToCompare.GetType, ParentType)
    End Function

    ''' <summary>
    ''' Returns True if the Object being compared is an implementation of the Interface type
    ''' </summary>
    ''' <param name="ObjectToCompare">Object to be compared</param>
    ''' <param name="InterfaceType">Interface type to check against</param>
    ''' <remarks>This works for non-generic types.</remarks>
    Public Shared Function ImplementsInterface(ByVal ObjectToCompare As Object, ByVal InterfaceType As Type) As Boolean
        Return ImplementsInterface(ObjectToCompare.GetType, InterfaceType)
    End Function

    ''' <summary>
    ''' Returns True if the Object being compared is an implementation of the Interface type
    ''' </summary>
    ''' <param name="TypeOfObject">Type object of the Object to be compared</param>
    ''' <param name="InterfaceType">Interface type to check against</param>
    ''' <remarks>This works for non-generic types.</remarks>
    Public Shared Function ImplementsInterface(ByVal TypeOfObject As Type, ByVal InterfaceType As Type) As Boolean
        ' Interfaces are matched by FullName rather than identity, so same-named interfaces
        ' from different assemblies match. A constructed generic interface's FullName includes
        ' its arguments, so an open definition such as IList(Of ) never matches.
        For Each intf As Type In TypeOfObject.GetInterfaces
            If intf.FullName = InterfaceType.FullName Then Return True
        Next intf

        Return False
    End Function

    ''' <summary>
    ''' Returns True if the object being compared (by its type) is of the TypeToCompare. False, otherwise.
    ''' </summary>
    ''' <param name="TypeOfObject">The Type object to compare.</param>
    ''' <param name="TypeToCompare">The Type object to compare against.</param>
    ''' <remarks>This works for non-generic types</remarks>
    Public Shared Function IsSame(ByVal TypeOfObject As Type, ByVal TypeToCompare As Type) As Boolean
        ' This is reference identity only, so a derived type returns False.
        Return TypeToCompare Is TypeOfObject
    End Function

    ''' <summary>
    ''' Returns True if the object being compared (by its type) is of the TypeToCompare. False, otherwise.
    ''' </summary>
    ''' <param name="ObjectToCompare">The Object to compare.</param>
    ''' <param name="TypeToCompare">The type to compare against.</param>
    ''' <remarks>This works for non-generic types</remarks>
    Public Shared Function IsSame(ByVal ObjectToCompare As Object, ByVal TypeToCompare As Type) As Boolean
        Return IsSame(ObjectToCompare.GetType, TypeToCompare)
    End Function

    ''' <summary>
    ''' Returns True if the object being compared (by its type) is either of the ParentType or is Inherited from it. Returns False, otherwise.
    ''' </summary>
    ''' <param name="TypeOfObject">The Type object to compare (including generic parameters).</param>
    ''' <param name="ParentGenericType">The generic Type object to compare against (including generic parameters).</param>
    ''' <remarks>This is meant to work for generic types.
    ''' To use:
    ''' This:
    ''' Dim colType As Type = colGenerics.GetType
    ''' Dim paramtype As Type = colType.GetGenericArguments()(0)
    ''' colGenerics.IsSameOrInheritedFromRawGeneric(colType, GetType(List(Of )))
    ''' will return True</remarks>
    Public Shared Function IsSameOrInheritedFromRawGeneric(ByVal TypeOfObject As Type, ByVal ParentGenericType As Type) As Boolean
        ' Walks the base-class chain only, so interfaces are not checked. Object itself is
        ' never compared, so passing GetType(Object) returns False, as does a TypeOfObject of
        ' Nothing.
        While TypeOfObject IsNot GetType(Object) AndAlso TypeOfObject IsNot Nothing
            Dim cur As Type
            ' Generic types are reduced to their definition, so ParentGenericType must be an
            ' open definition. For example, List(Of Integer) matches GetType(List(Of )) but
            ' never GetType(List(Of Integer)).
            If TypeOfObject.IsGenericType Then
                cur = TypeOfObject.GetGenericTypeDefinition
            Else
                cur = TypeOfObject
            End If
            If ParentGenericType Is cur Then
                Return True
            End If
            TypeOfObject = TypeOfObject.BaseType
        End While

        Return False
    End Function

    Public Shared ReadOnly Property StringType As Type
        Get
            Return m_StringType
        End Get
    End Property

    Public Shared ReadOnly Property IntegerType As Type
        Get
            Return m_IntegerType
        End Get
    End Property

    Public Shared ReadOnly Property SingleType As Type
        Get
            Return m_SingleType
        End Get
    End Property

    Public Shared ReadOnly Property DoubleType As Type
        Get
            Return m_DoubleType
        End Get
    End Property

    Public Shared ReadOnly Property BooleanType As Type
        Get
            Return m_BooleanType
        End Get
    End Property

    Public Shared ReadOnly Property TimespanType As Type
        Get
            Return m_TimespanType
        End Get
    End Property

    Public Shared ReadOnly Property GuidType As Type
        Get
            Return m_GuidType
        End Get
    End Property

    Public Shared ReadOnly Property DateType As Type
        Get
            Return m_DateType
        End Get
    End Property

    Public Shared ReadOnly Property ByteType As Type
        Get
            Return m_ByteType
        End Get
    End Property

    Public Shared ReadOnly Property DecimalType As Type
        Get
            Return m_DecimalType
        End Get
    End Property

    Public Shared ReadOnly Property ByteArrayType As Type
        Get
            Return m_ByteArrayType
        End Get
    End Property

End Class
