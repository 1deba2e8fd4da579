' Holds a button choice's caption, tooltip and icon. The icon is either given as an image or named
' as a resource and loaded the first time Icon is read. A presentation type, Basic by default,
' decides whether the option counts as a core command.
Imports System.Drawing
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXButtonOption
	Private m_Icon As Image
	Public ReadOnly Caption As String
	Public ReadOnly Tooltip As String
	Public ReadOnly IconResourceName As String

	Public Sub New(ByVal Caption As String, Optional ByVal Tooltip As String = "")
		Me.Caption = Caption
		Me.Tooltip = Tooltip
	End Sub

	Public Sub New(ByVal Caption As String,
	               ByVal Tooltip As String,
	               ByVal IconResourceName As String)
		Me.Caption = Caption
		Me.Tooltip = Tooltip
		Me.IconResourceName = IconResourceName
	End Sub

	Public Sub New(ByVal Caption As String,
	               ByVal Tooltip As String,
	               ByVal Icon As Image)
		Me.Caption = Caption
		Me.Tooltip = Tooltip
		m_Icon = Icon
	End Sub

	Public Sub New(ByVal Caption As String,
	               ByVal Tooltip As String,
	               ByVal MessagePresentationType As MessagePresentationType)
		Me.Caption = Caption
		Me.Tooltip = Tooltip
		m_Icon = Icon
		Me.MessagePresentationType = MessagePresentationType
	End Sub

	Public ReadOnly Property Icon As Image
		Get
			' The resource is loaded only when no image is cached and a name is set, and Len
			' treats a Nothing name as empty. The bitmap is kept in m_Icon so later reads skip the
			' lookup.
			If m_Icon Is Nothing AndAlso Len(IconResourceName) > 0 Then
				Dim Resource As Object

				Dim rsname = My.Resources.ResourceManager
				Resource = rsname.GetObject(IconResourceName, My.Resources.Culture)

				m_Icon = CType(Resource, Bitmap)
			End If
			Return m_Icon
		End Get
	End Property
	Public Property MessagePresentationType As MessagePresentationType = MessagePresentationType.Basic
	Public ReadOnly Property IsCoreCommand() As Boolean
		Get
			' Any presentation type other than Basic makes this a core command.
			Return MessagePresentationType <> MessagePresentationType.Basic
		End Get
	End Property
End Class
