''' <summary>
''' A control whose button runs spell checking on one source control through a
''' FENSALIXSpellCheckCore. The control creates the core with itself as owner the first time it is
''' read. The display is refreshed when the control loads, when the core is replaced and when the
''' core raises PropertyChanged. The control is enabled only while the core has a source.
''' </summary>
Public Class FENSALIXSpellCheckButton

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		btnSpellCheck.Image = BrivaBexResourcesLibrary.CheckSpelling

	End Sub

#Region "Control Properties and Supporting Declarations"

	Private WithEvents m_SpellCheckCore As FENSALIXSpellCheckCore = Nothing
	Public Property SpellCheckCore() As FENSALIXSpellCheckCore
		Get
			' The core is created here with this control as its owner, so its dialogs and messages
			' can find the parent form.
			If m_SpellCheckCore Is Nothing Then
				m_SpellCheckCore = New FENSALIXSpellCheckCore(Me)
				UpdateDisplay()

			End If
			Return m_SpellCheckCore
		End Get
		Set(value As FENSALIXSpellCheckCore)
			m_SpellCheckCore = value
			UpdateDisplay()
		End Set

	End Property

	Private Sub UpdateDisplay()

		Me.Enabled = (Me.SpellCheckCore.SpellCheckSource IsNot Nothing)
		Dim strFieldCaption As String = Me.SpellCheckCore.SpellCheckFieldCaption
		If Len(strFieldCaption) > 0 Then
			' For example, a source caption of "Notes" gives the tooltip "Spell Check, Notes".
			Me.btnSpellCheck.ToolTipText = "Spell Check, " & strFieldCaption

		Else
			Me.btnSpellCheck.ToolTipText = "Spell Check"
		End If

	End Sub


#End Region

#Region "Control Events"
	Private Sub btnSpellCheck_Click(sender As System.Object, e As System.EventArgs) Handles btnSpellCheck.Click
		Me.SpellCheckCore.InitiateSpellChecking()
	End Sub

#End Region

#Region "Base Control Overrides"
	Private Sub m_SpellCheckCore_PropertyChanged(sender As Object, e As EventArgs) Handles m_SpellCheckCore.PropertyChanged
		UpdateDisplay()
	End Sub


	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)
		UpdateDisplay()
	End Sub

#End Region

End Class
