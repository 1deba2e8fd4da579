' A tall command button that paints its own face into a bitmap: the icon, the command name, the
' description and the first shortcut key. SetProperties builds the bitmap at the current size and
' hands it to the base as the button image. OnResize rebuilds it after creation, disposing the
' previous bitmap. SetIcon is left empty because the icon is drawn into that bitmap.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXLargeCommandButton
	Inherits FENSALIXCommandButton


#Region "  Constructors  "

	Public Sub New()
		MyBase.New()
		Me.TextIsHidden = True
		Me.StandardButtonSize = StandardButtonSize.Custom
		' Height is a scaled 48, leaving room for the name line plus a wrapped description.
		Me.Height = BrivaBexStandardAppearanceLibrary.GetScaledValue(48)
	End Sub

	Public Sub New(ByVal Width As Integer)
		Me.New()
		Me.Width = Width
	End Sub

#End Region

#Region "  Private routines  "

	Protected Overrides Sub OnResize(e As EventArgs)
		If MyBase.Created Then
			Dim oldImage As Image = MyBase.Image
			' The image is detached before disposal so the control never holds a disposed bitmap.
			MyBase.Image = Nothing
			If oldImage IsNot Nothing Then oldImage.Dispose()
			Me.SetProperties()
		End If
		MyBase.OnResize(e)
	End Sub

#End Region

#Region "  Protected methods  "

	Protected Friend Overrides Sub SetProperties()
		' Without a command, owner and table there is nothing to draw, so the button hides.
		If MyBase.Command Is Nothing OrElse MyBase.Command.Owner Is Nothing OrElse MyBase.Command.Table Is Nothing Then
			Me.Visible = False
		Else
			Dim bIsCoreCommand As Boolean = Me.GetIsCoreCommand()

			' The bitmap is 6 pixels smaller each way, so a 200x48 button gets 194x42. The button
			' must therefore exceed 6 pixels in both directions.
			Dim bm As New Bitmap(MyBase.Width - 6, MyBase.Height - 6)
			Dim g As Graphics = Graphics.FromImage(bm)
			g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

			Dim ImageToUse As Image = MyBase.Command.Icon
			If ImageToUse IsNot Nothing Then
				Dim icon As Bitmap = TryCast(ImageToUse, Bitmap)
				' Only core commands with a Bitmap icon are recoloured. Other icons are drawn as
				' they are.
				If bIsCoreCommand AndAlso icon IsNot Nothing Then
					Dim FontTextColour As Color
					If MyBase.GetCoreCommandColour() = BrivaBexStandardAppearanceLibrary.CoreCommandColourPrimary Then
						FontTextColour = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.GridHighlightColour, Color.White, 1.0)
					Else
						FontTextColour = Color.White
					End If

					ImageToUse = FENSALIXImageLibrary.ChangeImageColour(icon, FontTextColour, True, BrivaBexStandardAppearanceLibrary.GridHighlightColour)
				End If
			End If
			If ImageToUse IsNot Nothing Then
				g.DrawImage(ImageToUse, 4, 2, 16, 16)
				' Only the recoloured copy is disposed, never the command's own icon.
				If ImageToUse IsNot MyBase.Command.Icon Then ImageToUse.Dispose()
			End If

			Dim TextColour As Color
			Dim UnselectedColour As Color
			If bIsCoreCommand Then
				TextColour = BrivaBexStandardAppearanceLibrary.GridHighlightTextColour
				UnselectedColour = CCCHSLColour.BlendColours(Me.GetCoreCommandColour(), BrivaBexStandardAppearanceLibrary.GridHighlightTextColour, 0.5)
			Else
				TextColour = BrivaBexStandardAppearanceLibrary.ControlTextColour
				UnselectedColour = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
			End If

			Dim str As String
			Dim strDescription As String
			Dim YPos As Integer

			str = MyBase.Command.GetCommandName
			If Len(str) > 0 Then
				' Mnemonic markers and ellipses are stripped, so "&Delete..." becomes "Delete".
				' The text starts at x=22, just right of the 16-pixel icon at x=4.
				str = str.Replace("&", "").Replace("...", "")

				Dim b As New SolidBrush(TextColour)
				Dim fontName As New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)
				Dim fontNameScaled As Font = BrivaBexStandardAppearanceLibrary.GetScaledFont(fontName)
				g.DrawString(str, fontNameScaled, b, 22.0F, 2.0F)
				fontNameScaled.Dispose()
				fontName.Dispose()
				b.Dispose()
			End If

			strDescription = MyBase.Command.GetCommandDescription
			YPos = BrivaBexStandardAppearanceLibrary.GetScaledValue(16)
			If Len(strDescription) > 0 Then
				' Alpha 150 of 255 draws the description partly transparent. The rectangle wraps
				' it within the bitmap width minus 28.
				Dim bDescription As New SolidBrush(Color.FromArgb(150, UnselectedColour))
				Dim fontDescription As New Font("Tahoma", 7, FontStyle.Regular, GraphicsUnit.Point)
				Dim fontDescriptionScaled As Font = BrivaBexStandardAppearanceLibrary.GetScaledFont(fontDescription)
				g.DrawString(strDescription, fontDescriptionScaled, bDescription, _
				 New RectangleF(23.0F, YPos, bm.Width - 28, bm.Height - 20))
				fontDescriptionScaled.Dispose()
				fontDescription.Dispose()
				bDescription.Dispose()
			End If

			' Only the first shortcut is shown, right-aligned: its x is the bitmap width minus the
			' measured text width minus 2.
			Dim shortcutKeys As List(Of Keys) = Me.Command.GetShortCutKeys
			If shortcutKeys.Count > 0 Then
				Dim shortcut As String
				Dim bShortcut As SolidBrush
				Dim fontAccelerator As Font
				Dim size As SizeF
				shortcut = GetShortCutKeyText(shortcutKeys(0))
				Dim fontAcceleratorBase As New Font("Tahoma", 7, FontStyle.Regular, GraphicsUnit.Point)
				fontAccelerator = BrivaBexStandardAppearanceLibrary.GetScaledFont(fontAcceleratorBase)
				bShortcut = New SolidBrush(UnselectedColour)
				size = g.MeasureString(shortcut, fontAccelerator, New PointF(0, 0), StringFormat.GenericDefault)
				g.DrawString(shortcut, fontAccelerator, bShortcut, bm.Width - size.Width - 2, 4)
				fontAccelerator.Dispose()
				fontAcceleratorBase.Dispose()
				bShortcut.Dispose()
			End If

			g.Flush()
			g.Dispose()

			' ImageSize is set from the finished bitmap before the base applies its own
			' properties.
			MyBase.ImageSize = bm.Size
			MyBase.Image = bm

			MyBase.SetProperties()
		End If
	End Sub

	Protected Overrides Sub SetIcon()
	End Sub

#End Region

End Class
