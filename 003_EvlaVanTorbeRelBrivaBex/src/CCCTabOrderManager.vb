Imports System.ComponentModel
Imports System.Math
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTabOrderManager
  
    Private Class TabOrderComparer
        Implements IComparer(Of Control)

        ''' <summary>
        ''' The overlap needed is capped at each control's own height. With 5: A at Top 0, Height 20
        ''' and B at Top 18, Height 20 gives 18+5=23 &gt; 20, so A comes before B.
        ''' </summary>
        Private ControlMinimumOverlapPixels As Integer

        Public Sub New(ByVal ControlMinimumOverlapPixels As Integer)
            Me.ControlMinimumOverlapPixels = ControlMinimumOverlapPixels
        End Sub

        'This function implements the type of comparison needed to order the controls according to our requirements
        Private Function Compare(ByVal control1 As Control, ByVal control2 As Control) As Integer Implements IComparer(Of Control).Compare
            'The first requirement is that both controls should overlap by at least a predetermined number of pixels
            If control1.Top + Min(control1.Height, ControlMinimumOverlapPixels) > control2.Bottom Then
                'Because there are no pixels of overlap, the second control precedes the first in the tab order
                Return 1
            End If

            If control2.Top + Min(control2.Height, ControlMinimumOverlapPixels) > control1.Bottom Then
                'Because there are no pixels of overlap, the first control precedes the second in the tab order
                Return -1
            End If

            'Because there is an overlap between the top and bottom of the two controls, we will order controls from left to right
            Return control1.Left.CompareTo(control2.Left)
        End Function

    End Class

#Region " Properties " 
    ''' <summary>
    ''' Used by the one-argument SetTabOrder overload.
    ''' </summary>
    Public Shared Property DefaultMinimumOverlapPixels As Integer = 5
    Public Shared Sub SetTabOrder(ByVal FormOrControl As Control)
        SetTabOrder(FormOrControl, True, DefaultMinimumOverlapPixels)
    End Sub

    Public Shared Sub SetTabOrder(ByVal FormOrControl As Control, ByVal CheckParentAutoTabOrderOptions As Boolean, ByVal ControlMinimumOverlapPixels As Integer)
        'WORKAROUND:
        'For some reason, this routine can be called by Windows Forms even when we are not using a CCC-descended form.
        '(This occurs in situations where a control is opened in a window in the vs.net designer window)
        'Therefore, we will check the form to see if it is one our descendents, and if it is, we will check the new 
        'AutoTabOrder property setting.
        Dim AutoTabOrderField As ICCCAutoTabOrder = TryCast(FormOrControl, ICCCAutoTabOrder)
        ' Controls that do not implement ICCCAutoTabOrder are treated as Auto.
        Dim AutoTabOrder As AutoBoolean = AutoBoolean.Auto

        If AutoTabOrderField IsNot Nothing Then
            AutoTabOrder = AutoTabOrderField.AutoTabOrder
        End If


        ' Only top-level calls look for the nearest ICCCAutoTabOrder ancestor; recursive calls
        ' pass False, so nested containers follow the decision already made.
        If CheckParentAutoTabOrderOptions AndAlso (AutoTabOrder = AutoBoolean.Auto) Then
            Dim Parent = CCCFormLibrary.FindParent(Of ICCCAutoTabOrder)(FormOrControl)

            If Parent IsNot Nothing Then
                AutoTabOrder = Parent.AutoTabOrder
            End If
        End If

        'If our form state is false, everybody follows suit
        If AutoTabOrder = AutoBoolean.False Then
            ' False, whether set on the control or inherited from an ancestor, leaves the whole
            ' subtree's tab order untouched.
            Exit Sub
        End If

        'If our form state is auto, and our parent is auto, and the new default says that we shouldn't follow suit, then don't do anything
        If AutoTabOrder = AutoBoolean.Auto AndAlso CheckParentAutoTabOrderOptions AndAlso Not IsAutoTabOrderOnByDefault Then
            ' When auto ordering is off by default, Auto still applies to controls defined in this
            ' library's own assembly.
            If FormOrControl.GetType().Assembly IsNot GetType(BrivaBexLibrary).Assembly Then
                Exit Sub
            End If
        End If

        ' Only direct children are read here. Copying them into a list means sorting does not
        ' reorder the Controls collection itself.
        Dim ControlsArrayList As New List(Of Control)(FormOrControl.Controls.Cast(Of Control))
        'We employ the tab order comparer (see tabordercomparer) to sort the list of controls according the requirments for assigning tab indexes (see above)
        'This sort function calls on the compare method of the supplied comparer object to compare two controls
        'returning -1 to indicate that the first should come before the second, 
        '1 to indicate that the second should come before the first, or
        '0 to indicate that they are the same

        ControlsArrayList.Sort(New TabOrderComparer(ControlMinimumOverlapPixels))

        'Set the tab indexes of all the controls
        Dim Index As Integer = 0

        For Each somecontrol As Control In ControlsArrayList
            ' Indexes restart at 0 in each container, because TabIndex is relative to the parent.
            somecontrol.TabIndex = Index
            Index += 1

            'Loop recursively through all container controls
            If somecontrol.Controls.Count > 0 Then

                SetTabOrder(somecontrol, False, ControlMinimumOverlapPixels)
            End If
        Next
    End Sub

    ''' <summary>
    ''' When set to False, Auto controls from other assemblies are skipped.
    ''' </summary>
    Public Shared Property IsAutoTabOrderOnByDefault As Boolean = True
#End Region

End Class
