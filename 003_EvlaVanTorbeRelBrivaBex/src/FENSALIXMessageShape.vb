' Builds a speech-bubble outline and moves a form so that the bubble's arrow tip lands on a given
' screen point. The tip sits at 65% of the total width on the bottom edge. GetSpeechBubbleShape
' draws the arrow to that point, and MoveFormToLocation subtracts the same offset from the target.
' Both must be given the same size for the tip to line up.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexLibrary

Public Class FENSALIXMessageShape

    Friend Shared Function GetLocationofSpeechBubbleArrow(ByVal formSize As Size) As Point

        ' For a 200x100 size the tip is (130, 100), which is on the bottom edge of the whole shape
        ' rather than of the body.
        Return New Point(CInt(formSize.Width * 0.65), formSize.Height)

    End Function

    Friend Shared Function GetSpeechBubbleShape(ByVal TotalBubbleSize As Size, ByVal HeightOfArrow As Integer, ByVal ArrowPointLocation As Point) As GraphicsPath

        ' Integer division gives a radius of 1, so each corner is a 2-pixel arc.
        Dim CurveRadius As Integer = 2 \ 2
        Dim rectTotalShape As New Rectangle(New Point(0, 0), TotalBubbleSize)
        ' The arrow's height is taken off the bottom, so the arrow fills the strip below the body.
        Dim rectBubbleBody As New Rectangle(rectTotalShape.X, rectTotalShape.Y, rectTotalShape.Width, rectTotalShape.Height - HeightOfArrow)
        Dim pointArrowLocation = GetLocationofSpeechBubbleArrow(TotalBubbleSize)
        Dim DoubleRadius As Integer = CurveRadius + CurveRadius
        Dim Diameter As New Rectangle(rectBubbleBody.Location, New Size(DoubleRadius, DoubleRadius))

        ' Create path
        Dim path As New GraphicsPath

        ' top left arc
        path.AddArc(Diameter, 180, 90)

        ' top right arc
        Diameter.X = rectBubbleBody.Right - DoubleRadius
        path.AddArc(Diameter, 270, 90)

        ' bottom right arc
        Diameter.Y = rectBubbleBody.Bottom - DoubleRadius
        path.AddArc(Diameter, 0, 90)

        ' start of arrow
        path.AddLine(rectBubbleBody.X + CInt(rectBubbleBody.Width * 0.85), rectBubbleBody.Y + rectBubbleBody.Height, pointArrowLocation.X, pointArrowLocation.Y)

        ' end of arrow
        path.AddLine(pointArrowLocation.X, pointArrowLocation.Y, rectBubbleBody.X + CInt(rectBubbleBody.Width * 0.7), rectBubbleBody.Y + rectBubbleBody.Height)

        ' bottom left arc
        Diameter.X = rectBubbleBody.Left
        path.AddArc(Diameter, 90, 90)

        path.CloseFigure()
        Return path

    End Function

    Friend Shared Sub MoveFormToLocation(ByVal Form As Form, ByVal ArrowPointLocation As Point)

        ' Move the Form to the desired location with the image of the Arrow point.
        Dim pointofArrow = GetLocationofSpeechBubbleArrow(Form.Size)

        ' Offsetting by the tip puts the tip on ArrowPointLocation. For example, a tip at (130,
        ' 100) and a target of (500, 400) place the form at (370, 300).
        Dim FormLeft As Integer = ArrowPointLocation.X - pointofArrow.X
        Dim FormTop As Integer = ArrowPointLocation.Y - pointofArrow.Y
        ' Only the left edge (to the working area) and the top (to zero) are clamped, and once
        ' either is clamped the tip no longer sits on the target.
        If FormLeft < MainScreen.WorkingArea.Left Then
            FormLeft = MainScreen.WorkingArea.Left
        End If
        If FormTop < 0 Then
            FormTop = 0
        End If

        Form.Location = New Point(FormLeft, FormTop)

    End Sub
End Class
