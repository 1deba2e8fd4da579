' Returns a processor for a tag by looking up a shared cache keyed on tag name, and otherwise
' builds one through the overridable core function on the library instance and caches it. Every
' processor handed out is initialised with the caller's tag first. Because the cache is shared,
' callers asking for the same tag name get the same object back.
Imports System.Exception

Public Class CCCCAFTagProcessorFactory

	Inherits CCCbaseSharedReplaceableLibrary(Of CCCCAFTagProcessorFactory)

	''' <summary>
	''' Holds one processor per tag name, shared across all factory instances and reused on later
	''' calls.
	''' </summary>
	Shared m_clnProcessorCache As Dictionary(Of String, CCCbaseCAFTagProcessor) = New Dictionary(Of String, CCCbaseCAFTagProcessor)

	Public Sub New()
		MyBase.New(False)

	End Sub

	Public Sub New(ByVal UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)

	End Sub

	Public Shared Sub ClearProcessorCache()

		m_clnProcessorCache.Clear()

	End Sub

	''' <summary>
	''' A Nothing tag or any exception gives Nothing. A cached processor is re-initialised with this
	''' tag, so repeated calls for one name return the same object.
	''' </summary>
	Public Shared Function TryCreateCAFTagProcessor(ByVal CAFTag As CCCCAFTag) As CCCbaseCAFTagProcessor

		Try

			Dim NewTagProcessor As CCCbaseCAFTagProcessor

			If CAFTag IsNot Nothing Then

				NewTagProcessor = FindTagProcessorInCache(CAFTag)

				If NewTagProcessor Is Nothing Then

					NewTagProcessor = TryCreateTagProcessorFromTag(CAFTag)

				End If

				If NewTagProcessor IsNot Nothing Then

					NewTagProcessor.InitialiseWithCAFTag(CAFTag)

				End If

				Return NewTagProcessor

			Else

				Return Nothing

			End If

		Catch ex As Exception

			Return Nothing

		End Try

	End Function

	Private Shared Function FindTagProcessorInCache(ByVal CAFTag As CCCCAFTag) As CCCbaseCAFTagProcessor

		Dim NewTagProcessor As CCCbaseCAFTagProcessor

		If CAFTag IsNot Nothing Then

			If m_clnProcessorCache.ContainsKey(CAFTag.TagName) Then

				NewTagProcessor = m_clnProcessorCache.Item(CAFTag.TagName)

			Else

				NewTagProcessor = Nothing

			End If

		Else

			NewTagProcessor = Nothing

		End If

		Return NewTagProcessor

	End Function

	Private Shared Sub AddTagProcessorToCache(ByVal CAFTag As CCCCAFTag, ByVal CAFTagProcessor As CCCbaseCAFTagProcessor)

		CCCCheck.CheckNotNothing(CAFTag, "CAFTag")
		CCCCheck.CheckNotNothing(CAFTagProcessor, "CAFTagProcessor")

		' Duplicate names are ignored, so the first processor stored for a name is kept.
		If Not m_clnProcessorCache.ContainsKey(CAFTag.TagName) Then

			m_clnProcessorCache.Add(CAFTag.TagName, CAFTagProcessor)

		End If

	End Sub

	Private Shared Function TryCreateTagProcessorFromTag(ByVal CAFTag As CCCCAFTag) As CCCbaseCAFTagProcessor

		If CAFTag IsNot Nothing Then

			Dim NewTagProcessor As CCCbaseCAFTagProcessor = Nothing

			' Creation goes through GetInstance rather than Me, so the override of the core
			' function on the instance GetInstance returns decides which processor is built.
			NewTagProcessor = CCCbaseSharedReplaceableLibrary(Of CCCCAFTagProcessorFactory).GetInstance().TryCreateTagProcessorFromTagCore(CAFTag)

			If NewTagProcessor IsNot Nothing Then

				AddTagProcessorToCache(CAFTag, NewTagProcessor)

			End If

			Return NewTagProcessor

		Else

			Return Nothing

		End If

	End Function

	Protected Overridable Function TryCreateTagProcessorFromTagCore(ByVal CAFTag As CCCCAFTag) As CCCbaseCAFTagProcessor

		If CAFTag IsNot Nothing Then

			' Only "A" and "IMG" give processors. Any other name returns Nothing, which is not
			' cached, so it is retried on each call.
			If CAFTag.TagName = "A" Then

				Return CCCObjectFactory.CreateObject(Of CCCHyperLinkCAFTag)(Me)

			ElseIf CAFTag.TagName = "IMG" Then

				Return CCCObjectFactory.CreateObject(Of CCCImageCAFTag)(Me)

			Else

				Return Nothing

			End If

		Else

			Return Nothing

		End If

	End Function

End Class
