Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Shared set of small status icons, built once and recoloured to the control colour.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class FENSALIXImageStore
	Inherits System.ComponentModel.Component


#Region " Standard Windows Component Designer generated code "

	''' <summary>
	''' Adding to the container lets the container dispose this component along with its other
	''' members.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	'Component overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
	End Sub

#End Region

#Region "  Enums  "

	''' <summary>
	''' Each value is an index into ImageList, so the order here must match the Add order in the
	''' ImageList getter.
	''' </summary>
	Public Enum ImageType As Byte
		IconCritical = 0
		IconError
		IconWarning
		IconInfo
		IconQuestion
		IconGreenOK

	End Enum

#End Region

#Region "  Shared read-only properties  "

	Public Shared Function GetImage(ByVal TypeOfImage As ImageType) As Image
		' For example, IconWarning = 2 returns the third image added, the exclamation icon.
		Return ImageList.Images(CInt(TypeOfImage))
	End Function

	Public Shared ReadOnly Property ImageList() As ImageList
		Get
			' The list is built on first access. GetValueOrDefault supplies the default Color when
			' no control colour is set.
			If m_ImageList Is Nothing Then
				m_ImageList = New ImageList
				m_ImageList.ColorDepth = ColorDepth.Depth32Bit
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.CriticalSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.ErrorIconSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.ExclamationSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.InfoSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.QuestionSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
				m_ImageList.Images.Add(FENSALIXImageLibrary.ChangeImageColour(BrivaBexResourcesLibrary.ThumbsUpSmall, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), True))
			End If

			Return m_ImageList
		End Get
	End Property

	''' <summary>
	''' Clearing only drops the cached list, so the next access rebuilds it with the current control
	''' colour.
	''' </summary>
	Public Shared Sub ImageListClear()
		m_ImageList = Nothing
	End Sub

#End Region

#Region "  Shared private fields  "

	Private Shared m_ImageList As ImageList

#End Region

End Class
