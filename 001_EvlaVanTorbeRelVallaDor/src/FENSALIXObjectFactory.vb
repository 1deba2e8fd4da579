' Creates objects by type or by name, swapping in registered replacement types, and finds types
' across the loaded FENSALIX assemblies and the application assemblies registered with it. The
' static entry points all forward to the current factory. That factory is the calling thread's
' local instance when one is set, and otherwise the shared global one. InitialiseForAssembly scans
' an assembly's exported types into the shared replaceable-library list and the replacement list.
' Later, GetTypeToCreate consults that list and the thread's temporary list before Activator
' builds the object, and the new object takes user properties from its context. A replacement
' found by scanning is used only after its assembly has been initialised.
Imports System.Text

Public Class FENSALIXObjectFactory
	Implements IDisposable

#Region "Instance Management"

	''' <summary>
	''' The process-wide factory, created lazily by GetInstance or assigned by SetInstance, and used
	''' whenever the calling thread has no local instance.
	''' </summary>
	Private Shared m_Instance As FENSALIXObjectFactory

	''' <summary>
	''' Guards only the lazy creation of the global instance in GetInstance.
	''' </summary>
	Private Shared ReadOnly m_InstanceLock As New Object()

	''' <summary>
	''' Each thread has its own copy, starting as Nothing; while set, GetInstance returns it in
	''' place of the global instance.
	''' </summary>
	<ThreadStatic>
	Private Shared m_LocalInstance As FENSALIXObjectFactory

	''' <summary>
	''' Gets the singleton instance of the FENSALIXObjectFactory
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetInstance() As FENSALIXObjectFactory
		' The constructor makes every new factory the calling thread's local instance, so the
		' thread that triggers this lazy creation also holds it locally until that is removed.
		SyncLock m_InstanceLock
			If m_Instance Is Nothing Then
				m_Instance = New FENSALIXObjectFactory()
			End If
		End SyncLock
		If Not m_LocalInstance Is Nothing Then
			Return m_LocalInstance
		Else
			Return m_Instance
		End If
	End Function

	''' <summary>
	''' Sets the singleton instance of the FENSALIXObjectFactory
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Sub SetInstance(ByVal NewGlobalInstance As FENSALIXObjectFactory)
		' Replaces the global factory only; a thread with a local instance keeps getting that one
		' from GetInstance.
		m_Instance = NewGlobalInstance
	End Sub

	''' <summary>
	''' Remove any instance local to this thread
	''' </summary>
	''' <remarks></remarks>
	Public Sub RemoveLocalInstance()
		' Clears the calling thread's slot whichever factory it holds, not only this one, so
		' GetInstance falls back to the global factory.
		m_LocalInstance = Nothing
	End Sub

	''' <summary>
	''' Set this instance to be the local instance for this thread
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetAsLocalInstance()
		' Affects only the calling thread; other threads keep their own local instance or the
		' global one.
		m_LocalInstance = Me
	End Sub

	''' <summary>
	''' Disposing ends the scope begun by New: a factory created in a Using block serves GetInstance
	''' on this thread until the block ends.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		'Restore the global thread-local instance
		RemoveLocalInstance()

	End Sub

	Public Sub New()
		' Every construction, including the lazy one in GetInstance, makes the new factory the
		' calling thread's local instance.
		SetAsLocalInstance()
	End Sub

#End Region

	''' <summary>
	''' Invokes, with no arguments, a public static GetInstance (own or inherited) on each concrete,
	''' closed type in the shared replaceable-library list; results are discarded and exceptions
	''' from the call are ignored.
	''' </summary>
	Public Shared Sub InitialiseLibraryClasses()
		' Holding the list's lock keeps InitialiseForAssembly, which locks the same list, from
		' adding types while it is enumerated.
		SyncLock GetInstance().FENSALIXSharedReplaceableLibraryTypes
			For Each typ As Type In GetInstance().FENSALIXSharedReplaceableLibraryTypes
				If Not typ.IsAbstract AndAlso Not typ.ContainsGenericParameters Then
					Dim meth = typ.GetMethod("GetInstance", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
					If Not meth Is Nothing Then
						Try
							Dim [lib] = meth.Invoke(Nothing, Nothing)
						Catch ex As Exception
						End Try
					End If
				End If
			Next
		End SyncLock
	End Sub

#Region "Public API"

	''' <summary>
	''' Registers an assembly's exported types with the current factory; repeating the call for an
	''' assembly already recorded under that AssemblyType does nothing.
	''' </summary>
	Public Shared Sub InitialiseForAssembly(asm As Reflection.Assembly, AssemblyType As AssemblyType)
		With GetInstance()
			SyncLock .FENSALIXSharedReplaceableLibraryTypes
				.InitialiseForAssemblyCore(asm, AssemblyType)
			End SyncLock
		End With
	End Sub

	''' <summary>
	''' Both types must be non-Nothing and ReplacementType assignable to TypeToReplace; a later
	''' registration for the same type and context wins.
	''' </summary>
	Public Shared Sub AddReplacementType(ByVal TypeToReplace As Type, ByVal ReplacementType As Type, ByVal FilterForContextObjectTypes() As Type)
		GetInstance(). _
		 AddReplacementTypeCore(TypeToReplace,
												ReplacementType,
												FilterForContextObjectTypes
												)
	End Sub

	Public Shared Function CreateObject(Of T)(ByVal Context As Object) As T
		Return GetInstance(). _
		 CreateObjectCore(GetType(T), Context)
	End Function

	Public Shared Function CreateObject(Of T)() As T
		Return GetInstance(). _
		 CreateObjectCore(GetType(T), Nothing)
	End Function

	Public Shared Function CreateObject(ByVal RequiredType As Type, ByVal Context As Object) As Object
		Return GetInstance(). _
		 CreateObjectCore(RequiredType, Context)
	End Function

	''' <summary>
	''' Looks the class up by name among the known assemblies, then creates it through the
	''' replacement rules.
	''' </summary>
	Public Shared Function CreateObject(Of T As Class)(ByVal TypeName As String, ByVal AssemblyType As AssemblyType, ByVal Context As Object) As T
		Return GetInstance(). _
		 CreateObjectCore(Of T)(TypeName, AssemblyType, Context)
	End Function

	Public Shared Function FindType(ByVal TypeName As String, ByVal TypeOfBaseClass As Type, ByVal AssemblyType As AssemblyType) As Type
		Return GetInstance(). _
		 FindTypeCore(TypeName, TypeOfBaseClass, AssemblyType)
	End Function
	Public Shared Function FindAssemblies(ByVal AssemblyType As AssemblyType) As List(Of Reflection.Assembly)
		Return GetInstance(). _
		 FindAssembliesCore(AssemblyType)
	End Function

#End Region

	''' <summary>
	''' The True argument lets Activator use a non-public parameterless constructor. For an
	''' interface with no replacement, GetTypeToCreate returns Nothing, which
	''' Activator.CreateInstance rejects with an ArgumentNullException.
	''' </summary>
	Protected Overridable Function CreateObjectCore(ByVal RequiredType As Type, ByVal Context As Object) As Object
		CreateObjectCore = Activator.CreateInstance(GetTypeToCreate(RequiredType, Context), True)

		' The new object inherits user properties from the context; a context without them leaves
		' UserProps Nothing.
		If TypeOf CreateObjectCore Is ICCCUserProps Then
			CType(CreateObjectCore, ICCCUserProps).UserProps = GetUserPropsFromContext(Context)
		End If

	End Function

	''' <summary>
	''' Nothing unless the context implements ICCCUserProps.
	''' </summary>
	Protected Overridable Function GetUserPropsFromContext(ByVal Context As Object) As FENSALIXUserProps
		GetUserPropsFromContext = Nothing
		If TypeOf Context Is ICCCUserProps Then
			GetUserPropsFromContext = CType(Context, ICCCUserProps).UserProps
		End If

	End Function

	Public Function CreateObjectCore(Of T As Class)(ByVal TypeName As String, ByVal AssemblyType As AssemblyType, ByVal Context As Object) As T

		Dim ActualType As Type
		' T acts as the required base, so only T or a class derived from it is accepted;
		' IsSubclassOf never matches an implemented interface, so for an interface T only T itself
		' is found.
		ActualType = FindTypeCore(TypeName, GetType(T), AssemblyType)

		If ActualType Is Nothing Then
			Throw New FENSALIXTechnicalException("Could not find type '" & TypeName & "'")
		End If

		' Any replacement that GetTypeToCreate picks is assignable to the found type, so the cast
		' yields the created object.
		Return TryCast(CreateObjectCore(ActualType, Context), T)

	End Function

	''' <summary>
	''' Per-thread extra replacements, Nothing on each thread until assigned; GetTypeToCreate
	''' consults them after the global list.
	''' </summary>
	<ThreadStatic>
	Public Shared ReplacementTypesTemp As FENSALIXObjectReplacementList

	Public Overridable Function GetTypeToCreate(ByVal RequiredType As Type, ByVal Context As Object) As Type
		Dim CreatableType As Type = Nothing
		Dim ContextObjectType As Type = Nothing
		' Filters are compared with the context's exact runtime type, so a subclass of a filter
		' type does not match, and a Nothing context matches only unfiltered entries.
		If Context IsNot Nothing Then
			ContextObjectType = Context.GetType
		End If

		SyncLock m_ReplacementTypes
			CreatableType = m_ReplacementTypes.FindReplacementType(RequiredType, ContextObjectType)
		End SyncLock

		' When the thread's temporary list has entries, its lookup result replaces the global one.
		If Not ReplacementTypesTemp Is Nothing AndAlso ReplacementTypesTemp.Count > 0 Then
			CreatableType = ReplacementTypesTemp.FindReplacementType(RequiredType, ContextObjectType)

		End If

		' Example: a class with no replacement is created as itself, while an interface with none
		' yields Nothing.
		If CreatableType Is Nothing AndAlso Not RequiredType.IsInterface Then
			'We allow the creation of non-interfaces when there is no replacement
			CreatableType = RequiredType
		End If

		Return CreatableType
	End Function


#Region "Externally Replaceable Library Classes"

	''' <summary>
	''' Every method of this class that reads or changes this list does so while locking on the list
	''' itself.
	''' </summary>
	Private m_ReplacementTypes As New FENSALIXObjectReplacementList

	Public ReadOnly Property ReplacementTypes As FENSALIXObjectReplacementList
		Get
			Return m_ReplacementTypes
		End Get
	End Property

	''' <summary>
	''' Types gathered by scanning, which InitialiseLibraryClasses later activates; callers lock on
	''' this list around both scanning and activation.
	''' </summary>
	Private m_FENSALIXSharedReplaceableLibraryTypes As New FENSALIXSharedReplaceableLibraryList

	Public ReadOnly Property FENSALIXSharedReplaceableLibraryTypes As FENSALIXSharedReplaceableLibraryList
		Get
			Return m_FENSALIXSharedReplaceableLibraryTypes
		End Get
	End Property

	Protected Overridable Sub InitialiseForAssemblyCore(ByVal Assembly As Reflection.Assembly,
															 AssemblyType As AssemblyType)

		' Checked and recorded by assembly and AssemblyType together, so each pair's exported
		' types are processed once.
		If Not ApplicationAssemblies.Contains(Assembly, AssemblyType) Then

			' Only public types are returned here, so a non-public class carrying the attribute is
			' never registered.
			Dim types() As Type = Assembly.GetExportedTypes()
			For Each typ As Type In types
				ProcessType(typ)
			Next
			' Recorded only after the scan, so if ProcessType throws, the assembly stays
			' unrecorded and a later call scans it again.
			ApplicationAssemblies.Add(Assembly, AssemblyType)
		End If

	End Sub

#End Region

	Protected Overridable Sub ProcessType(ByVal typ As Type)
		' Each type is offered to both lists, and each list decides for itself whether the type
		' qualifies.
		FENSALIXSharedReplaceableLibraryTypes.AddIfRequired(typ)
		SyncLock m_ReplacementTypes
			ReplacementTypes.AddIfRequired(typ)
		End SyncLock
	End Sub

	Protected Overridable Sub AddReplacementTypeCore(ByVal TypeToReplace As Type, ByVal ReplacementType As Type, ByVal FilterForContextObjectTypes() As Type)

		FENSALIXCheck.CheckNotNothing(TypeToReplace, "TypeToReplace")
		FENSALIXCheck.CheckNotNothing(ReplacementType, "ReplacementType")

		SyncLock m_ReplacementTypes
			m_ReplacementTypes.Add(TypeToReplace, ReplacementType, FilterForContextObjectTypes)
		End SyncLock

	End Sub

#Region "FENSALIX Assemblies"
	Private m_ApplicationAssemblies As New FENSALIXAssemblyList

	Public ReadOnly Property ApplicationAssemblies As FENSALIXAssemblyList
		Get
			Return m_ApplicationAssemblies
		End Get
	End Property

	Private m_FENSALIXAssemblies As FENSALIXAssemblyList

	Public ReadOnly Property FENSALIXAssemblies As FENSALIXAssemblyList
		Get
			If m_FENSALIXAssemblies Is Nothing Then
				Dim foundAssemblies As New FENSALIXAssemblyList()
				For Each asm As Reflection.Assembly In FENSALIXAssemblyLibrary.GetLoadedAssemblies()
					Dim asmName As New Reflection.AssemblyName(asm.FullName)
					' The first matching case wins, so FENSALIXWindowsService is tagged
					' WindowsService rather than Unspecified; names matching no case are skipped.
					Select Case True
						Case String.Equals(asmName.Name, "BrivaBex", StringComparison.OrdinalIgnoreCase)
							foundAssemblies.Add(asm, AssemblyType.WinUI)

						Case String.Equals(asmName.Name, "FENSALIXWindowsService", StringComparison.OrdinalIgnoreCase)
							foundAssemblies.Add(asm, AssemblyType.WindowsService)

						Case asmName.Name.StartsWith("FENSALIX", StringComparison.OrdinalIgnoreCase)
							foundAssemblies.Add(asm, AssemblyType.Unspecified)

					End Select

				Next

				' A single found assembly is returned but not cached, so each read rescans until
				' more than one is found.
				If foundAssemblies.Count > 1 Then
					'We only set the list if we find some assemblies. Otherwise, we can't set it until we do, 
					'otherwise it will only contain the current assembly
					m_FENSALIXAssemblies = foundAssemblies
				End If
				Return foundAssemblies
			Else
				Return m_FENSALIXAssemblies
			End If

		End Get
	End Property

#End Region

	Public Overridable Function FindTypeCore(ByVal TypeName As String, ByVal TypeOfBaseClass As Type, ByVal AssemblyType As AssemblyType) As Type

		FindTypeCore = Nothing

		' TypeName must not be Nothing, because StartsWith is called on it.
		If TypeName.StartsWith("FENSALIX", StringComparison.OrdinalIgnoreCase) OrElse
			 TypeName.StartsWith("DataSourceAndCode", StringComparison.OrdinalIgnoreCase) Then
			'Start with the commonly required assemblies
			FindTypeCore = FindTypeInAssemblyList(FENSALIXAssemblies, TypeName, TypeOfBaseClass, AssemblyType)

		End If

		' If both searches fail and the name begins with CCC, the search repeats with FENSALIX in
		' place of CCC, so 'CCCOrder' becomes 'FENSALIXOrder' and starts in the FENSALIX
		' assemblies; the new name cannot begin with CCC, so the recursion stops after one step.
		If FindTypeCore Is Nothing Then
			'We didn't find it in the FENSALIX assemblies, so look in our application assemblies
			FindTypeCore = FindTypeInAssemblyList(ApplicationAssemblies, TypeName, TypeOfBaseClass, AssemblyType)
		End If

		' A CCC name (e.g. a typed table named after its data source) is the same class as its FENSALIX spelling.
		If FindTypeCore Is Nothing AndAlso TypeName.StartsWith("CCC", StringComparison.OrdinalIgnoreCase) Then FindTypeCore = FindTypeCore("FENSALIX" & TypeName.Substring(3), TypeOfBaseClass, AssemblyType)

	End Function

	''' <summary>
	''' Makes two passes in list order, first over entries tagged with the requested AssemblyType
	''' and then over the rest; the first assembly that yields a type wins.
	''' </summary>
	Protected Overridable Function FindTypeInAssemblyList(ByVal List As FENSALIXAssemblyList, ByVal TypeName As String, ByVal TypeOfBaseClass As Type, ByVal AssemblyType As AssemblyType) As Type
		'First check the ones in the specified assemblyType
		'Then check the other ones. Some projects might already reference assemblies they shouldn't
		'For example, the FENSALIX LibraryPlugIn for the Libraries contains methods that reference Aspose
		'which should only be referenced in the server

		Dim newType As Type = Nothing

		For Each tf In (From item In List Where item.AssemblyType = AssemblyType)

			newType = FindTypeInAssembly(tf.Assembly, TypeName, TypeOfBaseClass)
			If newType IsNot Nothing Then
				Exit For
			End If
		Next

		If newType Is Nothing Then
			'We've not found the type in the specified assemblyType so check the other ones
			For Each tf In (From item In List Where Not item.AssemblyType = AssemblyType)

				newType = FindTypeInAssembly(tf.Assembly, TypeName, TypeOfBaseClass)
				If newType IsNot Nothing Then
					Exit For
				End If
			Next

		End If

		Return newType
	End Function

	''' <summary>The assembly's types; where some cannot load (a reference of theirs is missing, e.g. Microsoft.Graph.Core's
	''' older types), the others.</summary>
	Private Shared Function LoadableTypes(ByVal Assembly As Reflection.Assembly) As Type()
		Try
			Return Assembly.GetTypes()
		Catch ex As Reflection.ReflectionTypeLoadException
			' Types that failed to load appear as Nothing in ex.Types and are dropped.
			Return ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
		End Try
	End Function

	Protected Overridable Function FindTypeInAssembly(ByVal Assembly As Reflection.Assembly, ByVal TypeName As String, ByVal TypeOfBaseClass As Type) As Type

		'Don't check if assembly has already been checked - otherwise types created in web files won't be found

		Dim TypeIsEnumNamedWithDot As Boolean = TypeOfBaseClass Is GetType(System.Enum) AndAlso TypeName.Contains(".")

		' Usually the simple name is compared ignoring case. For an enum named with a dot, the
		' full name, with the nested-type '+' turned into '.', must end with the given name:
		' 'Order.Status' matches nested enum 'Shop.Order+Status' read as 'Shop.Order.Status'.
		Try

			For Each typ As Type In LoadableTypes(Assembly)
				If (Not TypeIsEnumNamedWithDot AndAlso String.Equals(typ.Name, TypeName, StringComparison.OrdinalIgnoreCase)) OrElse
					(TypeIsEnumNamedWithDot AndAlso typ.FullName.Replace("+", ".").EndsWith(TypeName, StringComparison.OrdinalIgnoreCase)) Then
					' The first name match decides for this assembly: a type that is neither
					' TypeOfBaseClass nor derived from it makes the assembly yield Nothing, and
					' later types in it are not examined.
					If TypeOfBaseClass Is Nothing Then
						Return typ
					ElseIf typ Is TypeOfBaseClass OrElse typ.IsSubclassOf(TypeOfBaseClass) Then
						Return typ
					Else
						Return Nothing
					End If
				End If
			Next
			Return Nothing
		Catch ex As Reflection.ReflectionTypeLoadException
			Dim m_ErrText As New StringBuilder()
			For Each ex2 As Exception In ex.LoaderExceptions
				m_ErrText.AppendLine(ex2.Message)
				Dim fileNotFoundException As IO.FileNotFoundException = TryCast(ex2, IO.FileNotFoundException)
				If fileNotFoundException IsNot Nothing Then
					If FENSALIXBlankLibrary.IsNotBlank(fileNotFoundException.FusionLog) Then
						m_ErrText.AppendLine("Log")
						m_ErrText.AppendLine(fileNotFoundException.FusionLog)
					End If
				End If
				m_ErrText.AppendLine()
			Next
			Dim myerr As String = m_ErrText.ToString()
			Return Nothing
		End Try
	End Function


	''' <summary>
	''' One registration: TypeToReplace is built as ReplacementType, limited to the listed context
	''' types when the filter is non-empty.
	''' </summary>
	Public Class FENSALIXObjectReplacement

#Region "Identification"
		Public ReadOnly TypeToReplace As Type
		Public ReadOnly ReplacementType As Type
		''' <summary>
		''' Matched by exact type identity against the context's runtime type in
		''' FindReplacementType.
		''' </summary>
		Public ReadOnly FilterForContextObjectTypes() As Type
#End Region

		''' <summary>
		''' Identifies a replacement
		''' </summary>
		''' <param name="TypeToReplace"></param>
		''' <param name="ReplacementType"></param>
		''' <param name="FilterForContextObjectTypes">Types of writers. Nothing or an empty array indicates that this class will be used for all writers</param>
		''' <remarks></remarks>
		Public Sub New(ByVal TypeToReplace As Type, ByVal ReplacementType As Type, ByVal FilterForContextObjectTypes() As Type)
			' IsAssignableFrom also accepts the type itself and implemented interfaces; a mismatch
			' is reported through FENSALIXCheck.CheckCondition.
			FENSALIXCheck.CheckCondition(TypeToReplace.IsAssignableFrom(ReplacementType),
															"ReplacementType must inherit from the class is is supposed to be replacing or implement it in the case of an interface")
			Me.TypeToReplace = TypeToReplace
			Me.ReplacementType = ReplacementType
			Me.FilterForContextObjectTypes = FilterForContextObjectTypes

		End Sub

	End Class

	''' <summary>
	''' Duplicates are kept, and FindReplacementType's full scan makes the last matching entry win.
	''' </summary>
	Public Class FENSALIXObjectReplacementList
		Inherits List(Of FENSALIXObjectReplacement)

		Dim AttributeType As Type = GetType(FENSALIXReplaceTypeAttribute)

		Public Sub AddIfRequired(ByVal typ As Type)
			' Only an attribute declared on the type itself counts, not one inherited from a base
			' class; with no TypeToReplace given, the type replaces its direct base.
			If typ.IsDefined(AttributeType, False) Then
				Dim attr As FENSALIXReplaceTypeAttribute = CType(typ.GetCustomAttributes(GetType(FENSALIXReplaceTypeAttribute), False)(0),
																										FENSALIXReplaceTypeAttribute)
				Dim TypeToReplace As Type = attr.TypeToReplace
				If TypeToReplace Is Nothing Then
					TypeToReplace = typ.BaseType
				End If
				Add(TypeToReplace, typ, attr.FilterForContextObjectTypes)
			Else
				' A class implementing ICCCProvider replaces the first of its interfaces whose
				' only inherited interface is ICCCProvider. For example, if IOrderProvider extends
				' ICCCProvider alone, a class SqlOrderProvider implementing it is registered for
				' IOrderProvider with no filter. An interface that reaches ICCCProvider through
				' another interface has two parents and is skipped.
				If Not typ.IsInterface AndAlso FENSALIXTypeLibrary.ImplementsInterface(typ, GetType(ICCCProvider)) Then
					Dim InterfaceToReplace As Type = Nothing

					For Each inter As Type In typ.GetInterfaces()
						Dim parentInterfaces() As Type = inter.GetInterfaces
						If parentInterfaces.Count = 1 AndAlso parentInterfaces(0) Is GetType(ICCCProvider) Then
							InterfaceToReplace = inter
							Exit For
						End If
					Next
					' A provider class with no such interface is not registered.
					If Not InterfaceToReplace Is Nothing Then
						Add(InterfaceToReplace, typ, Nothing)
					End If
				End If
			End If
		End Sub

		Public Overloads Sub Add(ByVal TypeToReplace As Type, ByVal ReplacementType As Type, ByVal FilterForContextObjectTypes() As Type)
			Dim replacement As New FENSALIXObjectReplacement(TypeToReplace, ReplacementType, FilterForContextObjectTypes)
			MyBase.Add(replacement)
		End Sub

		''' <summary>
		''' Example: with A→X unfiltered, then A→Y filtered to Writer, a Writer context gets Y and
		''' any other context gets X. In the opposite order a Writer context gets X, because every
		''' later match overwrites the result; Exit For leaves only the filter loop.
		''' </summary>
		Public Function FindReplacementType(ByVal TypeToReplace As Type, ByVal ContextObjectType As Type) As Type
			FindReplacementType = Nothing
			For Each replacement As FENSALIXObjectReplacement In Me
				If replacement.TypeToReplace Is TypeToReplace Then

					If Not replacement.FilterForContextObjectTypes Is Nothing AndAlso replacement.FilterForContextObjectTypes.Length > 0 Then
						'We have a valid filter, so find if the type is in the list
						For Each t As Type In replacement.FilterForContextObjectTypes
							If t Is ContextObjectType Then
								FindReplacementType = replacement.ReplacementType
								Exit For
							End If
						Next
					Else
						FindReplacementType = replacement.ReplacementType
					End If


				End If
			Next
		End Function

	End Class

	''' <summary>
	''' Only entries tagged exactly with AssemblyType are included; Unspecified entries are not
	''' added for other types.
	''' </summary>
	Public Overridable Function FindAssembliesCore(AssemblyType As AssemblyType) As List(Of Reflection.Assembly)
		Dim result As New List(Of Reflection.Assembly)
		' FENSALIX assemblies come first. An assembly in both lists appears twice.
		For Each item In (From fensalixAsm In FENSALIXAssemblies Where fensalixAsm.AssemblyType = AssemblyType)
			result.Add(item.Assembly)
		Next
		For Each item In (From appAsm In ApplicationAssemblies Where appAsm.AssemblyType = AssemblyType)
			result.Add(item.Assembly)
		Next
		Return result
	End Function

End Class
