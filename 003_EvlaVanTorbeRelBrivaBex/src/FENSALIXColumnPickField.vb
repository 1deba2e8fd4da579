' Shows a column list in an edit box and, when the box's button is clicked, opens a
' FENSALIXColumnPickList under the box, passing it the available columns and this control. The
' ColumnList property holds the real value. The box text only mirrors it, and shows "[All
' Columns]" when the value is blank.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXColumnPickField
	Inherits CCCbaseSystemUserControl

#Region " Constructor "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#End Region

#Region "  Private fields  "

	Private m_AvailableColumns As VallaDor.ICCCAvailableColumnList
	Private m_strColumnList As String

#End Region

	Public Property AvailableColumns() As VallaDor.ICCCAvailableColumnList
		Get
			Return Me.m_AvailableColumns
		End Get
		Set(ByVal Value As VallaDor.ICCCAvailableColumnList)
			m_AvailableColumns = Value
		End Set
	End Property


	Private Sub txtEditBox_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtEditBox.ButtonClick
		Dim clsForm As FENSALIXColumnPickList
		Dim ptControlPos As Point

		clsForm = New FENSALIXColumnPickList(Me.m_AvailableColumns, Me)
		ptControlPos = Me.txtEditBox.PointToScreen(New Point(0, 0))
		' The pop-up is placed flush under the edit box in screen coordinates and widened to at
		' least this control's width.
		clsForm.Location = New Point(ptControlPos.X, ptControlPos.Y + Me.txtEditBox.Height)
		If Width > clsForm.Width Then
			clsForm.Width = Width
		End If
		clsForm.Show()
		clsForm.ColumnList = Me.ColumnList
	End Sub


	Public Property ColumnList() As String
		Get
			Return Me.m_strColumnList
		End Get
		Set(ByVal Value As String)
			Me.m_strColumnList = Value
			' The getter still returns the stored blank value, so the placeholder text is never
			' read back as a column list.
			If FENSALIXBlankLibrary.IsBlank(Value) Then
				Me.txtEditBox.Text = "[All Columns]"
			Else
				Me.txtEditBox.Text = Me.m_strColumnList
			End If
		End Set
	End Property

End Class
