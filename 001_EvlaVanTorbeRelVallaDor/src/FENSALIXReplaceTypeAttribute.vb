''' <summary>
''' Marks a class for registration as a replacement when InitialiseForAssembly scans its public
''' types. TypeToReplace left Nothing means the class's direct base type, and a Nothing or empty
''' filter applies to every context type. The single-Type constructor leaves the filter Nothing.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> Public Class FENSALIXReplaceTypeAttribute
	Inherits Attribute

	Private m_TypeToReplace As Type
	Private m_FilterForContextObjectTypes() As Type

	Public Sub New()
		Me.New(Nothing, Nothing)
	End Sub

	Public Sub New(ByVal FilterForContextObjectTypes() As Type)
		Me.New(Nothing, FilterForContextObjectTypes)
	End Sub
	Public Sub New(ByVal TypeToReplace As Type,
								 ByVal FilterForContextObjectTypes() As Type)

		Me.m_TypeToReplace = TypeToReplace
		Me.m_FilterForContextObjectTypes = FilterForContextObjectTypes
	End Sub

	Public Sub New(ByVal TypeToReplace As Type)
		Me.m_TypeToReplace = TypeToReplace
	End Sub

	Public ReadOnly Property TypeToReplace() As Type
		Get
			Return Me.m_TypeToReplace
		End Get
	End Property

	Public ReadOnly Property FilterForContextObjectTypes() As Type()
		Get
			Return Me.m_FilterForContextObjectTypes
		End Get
	End Property

End Class
