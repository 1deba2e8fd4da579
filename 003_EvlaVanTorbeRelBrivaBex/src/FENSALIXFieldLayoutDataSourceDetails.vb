' A details form sized to the fields that ctl lays out for a field layout, with its caption and
' context strings tagged by the layout name. Setup hands the layout data set to ctl, lets ctl set
' itself up, then measures the first tab's controls to choose a height. The name members read the
' layout name through ctl with ?., so they still return the bare "FieldLayout:" prefix when ctl
' has no main row.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFieldLayoutDataSourceDetails
    Inherits CCCbaseDetailsForm

    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
    End Sub

    Public Overloads Sub Setup(FieldLayout As FENSALIXFieldLayoutDataSet)
        ctl.FieldLayout = FieldLayout
        ' EnsureIsSetup may return Nothing; a value here can raise the height later, even above
        ' the 625 cap.
        Dim NumToFix = ctl.EnsureIsSetup()

        ' Set height of screen.
        With ctl.FensalixTab1.TabPages(0).Controls
            If .Count = 0 Then
                Throw New FENSALIXBusinessException("No fields setup for form.")
            End If
            ' The bottom edge of the last control in the collection is taken as the content
            ' height.
            Dim LastFENSALIX = .Item(.Count - 1)
            Dim MinHeight As Integer = LastFENSALIX.Top + LastFENSALIX.Height

            ' Don't go above 625
            If MinHeight > 625 Then
                MinHeight = 625
            End If

            ' Try to add space for grid.
            Dim GridRowCount = FieldLayout.FieldLayoutGrid.Count
            If GridRowCount > 0 Then
                ' If grid exists, try to set at least 350 pixels.
                If MinHeight < 350 Then
                    MinHeight = 350
                End If
            Else
                ' If no grid exists, don't set below 200.
                If MinHeight < 200 Then
                    MinHeight = 200
                End If
            End If

            ' Example: last control Top 180, Height 20 gives 200; with grid rows this becomes 350,
            ' and with no NumToFix the form height is 475. With no grid it stays 200, giving 325.
            If NumToFix IsNot Nothing Then
                If NumToFix > MinHeight Then
                    MinHeight = NumToFix
                End If
            End If

            ' A fixed 125 is added on top of the computed minimum.
            Me.Height = MinHeight + 125
        End With

    End Sub

    Public Overrides Function GetScreenCaption() As String
        Dim ScreenCaption As String = MyBase.GetScreenCaption()
        ' The base caption already holds the name when it falls back to ScreenName.
        If String.IsNullOrEmpty(FieldLayoutName) OrElse ScreenCaption.Contains(FieldLayoutName) Then Return ScreenCaption
        ' Example: base caption "Edit" with layout "Orders" gives "Edit - Orders".
        Return ScreenCaption & " - " & FieldLayoutName
    End Function

    Protected Overridable ReadOnly Property FieldLayoutName As String
        Get
            Return ctl?.FieldLayoutMainRow?.FieldLayoutName
        End Get
    End Property

    Public Overrides ReadOnly Property ScreenName As String
        Get
            Return "FieldLayout:" & FieldLayoutName
        End Get
    End Property

    Protected Overrides Function GetUniqueStringForContext() As String
        Dim fvf = GetFilter()
        ' With no filter only the name is used; otherwise the filter description is appended, so
        ' each filter gives a different context key.
        If fvf Is Nothing Then
            Return "FieldLayout:" & FieldLayoutName
        Else
            Return "FieldLayout:" & FieldLayoutName & " " & fvf.GetFilterDescription(True)
        End If
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Return {"FieldLayout:" & FieldLayoutName}
    End Function
End Class
