' Provides shared helpers for Windows Forms screens built with Janus controls: setting form icons,
' converting control positions between control, form and screen coordinates, searching control
' trees for children, parents, bindings and designer components, deciding whether controls can be
' edited or seen, adding controls, and sizing or placing child forms. Most lookups walk the Parent
' chain upward or the Controls collections downward. Several position helpers stop at a
' CCCbaseForm's original calling form instead of the immediate form. The only shared state is the
' cached GetState reflection handle and the ChildFormPadding margin that GetAvailableSize and
' AutoResizeForm use.
Imports System.ComponentModel

Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
Imports Janus.Windows.UI.Tab


Public Class FENSALIXFormLibrary

#Region " Form Icons "

  Public Shared Sub SetFormIcon(ByVal Form As System.Windows.Forms.Form, ByVal Image As System.Drawing.Bitmap)
    ' Any failure while building or assigning the icon is swallowed, so the form keeps whatever
    ' icon it had before.
    Try
      Form.Icon = GetIconFromImage(Image)
    Catch ex As Exception
    End Try
  End Sub

  Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

  Public Shared Function GetIconFromImage(ByVal Image As System.Drawing.Bitmap) As System.Drawing.Icon
    ' GetHicon creates an unmanaged icon handle that the caller must release; the Icon wrapper
    ' made by FromHandle does not own it.
    Dim hIcon As IntPtr = Image.GetHicon
    Try
      Using tmp As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
        ' Cloning gives an Icon that does not depend on hIcon, so the Finally block can destroy
        ' the handle while the returned icon stays usable.
        Return CType(tmp.Clone, System.Drawing.Icon)
      End Using
    Finally
      ' DestroyIcon is in Windows' user32 only: elsewhere the call throws and the icon is lost.
      If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    End Try
  End Function

#End Region

#Region " Find Positions "

  ' Returns whether the supplied control has a Janus GridEX
  ' at some point in its chain of ancestors.
  Public Shared Function GetDoesControlLiveInGrid(ByVal ctl As System.Windows.Forms.Control) As Boolean
    FENSALIXCheck.CheckNotNothing(ctl, "ctl")
    ' The walk stops at the first ancestor whose type derives from Form, so a grid that contains
    ' this control's form is not found.
    Dim loc As Point = ctl.Location()
    Dim parent As Control = ctl.Parent
    While parent IsNot Nothing
      ' IsSubclassOf is false for an ancestor whose type is exactly Form, so such an ancestor does
      ' not stop the walk.
      If parent.GetType.IsSubclassOf(GetType(System.Windows.Forms.Form)) Then
        Exit While
      ElseIf TypeOf parent Is GridEX Then
        Return True
      End If
      parent = parent.Parent
    End While
    Return False
  End Function

  ' Returns the Location property of the supplied control, converted 
  ' from a control to form basis. So if this method is called on a 
  ' textbox which is nested within two
  ' panels within a parent form, then the location on the form will be returned.
  Public Shared Function GetLocationOfControlOnForm(ByVal ctl As System.Windows.Forms.Control) As Point
    FENSALIXCheck.CheckNotNothing(ctl, "ctl")
    Dim loc As Point = ctl.Location()
    Dim parent As Control = ctl.Parent
    ' Each container's Location is relative to its own parent, so summing them up to the form
    ' converts the point. Example: a textbox at (5,5) in a panel at (10,20), inside a panel at
    ' (100,0) on a derived form, gives (115,25).
    While parent IsNot Nothing
      ' Only an ancestor whose type derives from Form ends the loop, and its own Location is not
      ' added because it is the target basis. An ancestor whose exact type is Form is summed like
      ' a panel.
      If parent.GetType.IsSubclassOf(GetType(System.Windows.Forms.Form)) Then
        Exit While
      End If
      loc.x += parent.Location.x
      loc.y += parent.Location.y
      parent = parent.Parent
    End While
    Return loc
  End Function

  Public Shared Function GetLocationOfControlOnParent(ByVal ctl As System.Windows.Forms.Control, ByVal TopLevelParent As Control) As Point
    FENSALIXCheck.CheckNotNothing(ctl, "ctl")
    Dim loc As Point = ctl.Location()
    Dim parent As Control = ctl.Parent
    ' The TopLevelParent's own Location is not added. If it is Nothing or not an ancestor, the
    ' loop runs to the root and every ancestor's Location, including the form's, is summed.
    While parent IsNot Nothing
      If parent Is TopLevelParent Then
        Exit While
      End If
      loc.x += parent.Location.x
      loc.y += parent.Location.y
      parent = parent.Parent
    End While
    Return loc
  End Function

  ' Returns the location of the supplied control after transforming
  ' it from a control to screen basis based on its immediate form.
  Public Shared Function GetLocationOfControlOnScreen(ByVal ctl As System.Windows.Forms.Control) As Point
    FENSALIXCheck.CheckNotNothing(ctl, "ctl")
    ' FindForm can return Nothing; the conversion below then returns the form-based point
    ' unchanged.
    Dim loc As Point = GetLocationOfControlOnForm(ctl)
    Return GetScreenLocationFromFormLocation(ctl.FindForm, loc)
  End Function

  ' Returns the supplied form location, converted to screen Form FormLocation
  Public Shared Function GetScreenLocationFromFormLocation(ByVal frm As System.Windows.Forms.Form, ByVal Location As Point) As Point
    ' Make the form show a translated location.
    If frm IsNot Nothing AndAlso Not frm.IsDisposed AndAlso frm.Visible Then
      Return frm.PointToScreen(Location)
    End If
    Return Location
  End Function

#End Region

#Region " Find controls "

  Public Shared Function GetAllChildControls(ByVal ctlParent As System.Windows.Forms.Control) As System.Windows.Forms.Control()
    Dim list As New List(Of System.Windows.Forms.Control)
    ' Passing False means the children of nested UserControls are left out, though the
    ' UserControls themselves are listed.
    AddChildControlsToList(ctlParent, list, False)
    Return list.ToArray
  End Function

  Public Shared Function GetAllChildControls(Of T As Control)(ByVal ctlParent As System.Windows.Forms.Control) As T()
    Dim list As New List(Of T)
    AddChildControlsToList(Of T)(ctlParent, list, False)
    Return list.ToArray
  End Function

  Public Shared Function GetAllChildControls(ByVal ctlParent As System.Windows.Forms.Control, ByVal IncludeUserControls As Boolean) As System.Windows.Forms.Control()
    Dim list As New List(Of System.Windows.Forms.Control)
    AddChildControlsToList(ctlParent, list, IncludeUserControls)
    Return list.ToArray
  End Function

  Public Shared Function GetAllChildControls(Of T As Control)(ByVal ctlParent As System.Windows.Forms.Control, ByVal IncludeUserControls As Boolean) As T()
    Dim list As New List(Of T)
    AddChildControlsToList(Of T)(ctlParent, list, IncludeUserControls)
    Return list.ToArray
  End Function

  Public Shared Function GetChildControls(Of T As Control)(ByVal ctlParent As System.Windows.Forms.Control) As T()
    Dim list As New List(Of T)
    ' Only the direct children are examined, unlike the GetAllChildControls overloads, which
    ' recurse.
    For Each ctl As System.Windows.Forms.Control In ctlParent.Controls
      Dim tctl As T = TryCast(ctl, T)
      If tctl IsNot Nothing Then
        list.Add(tctl)
      End If
    Next

    Return list.ToArray
  End Function

  Private Shared Sub AddChildControlsToList(Of T As Control)(ByVal ctlParent As System.Windows.Forms.Control, ByVal lstControls As List(Of T), ByVal IncludeUserControls As Boolean)
    ' Depth-first and pre-order: each control is added before its own descendants. ctlParent
    ' itself is never added, but its children are always visited even if it is a UserControl.
    For Each ctl As System.Windows.Forms.Control In ctlParent.Controls
      Dim tctl As T = TryCast(ctl, T)
      If tctl IsNot Nothing Then
        lstControls.Add(tctl)
      End If
      If ctl.HasChildren Then
        ' A UserControl is still added when it matches T; only the descent into its children is
        ' skipped unless IncludeUserControls is True.
        If IncludeUserControls OrElse Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl, GetType(UserControl)) Then
          ' Propagate
          AddChildControlsToList(Of T)(ctl, lstControls, IncludeUserControls)
        End If
      End If
    Next
  End Sub

  Public Shared Function FindControl(Of T As Control)(ByVal ctlParent As System.Windows.Forms.Control, ByVal ControlName As String) As T
    ' VB's Like operator applies wildcard patterns, so "txt*" matches "txtName". The first match
    ' in pre-order wins, and Nothing comes back when none match.
    Return (From ctl In GetAllChildControls(Of T)(ctlParent) Where ctl.Name Like ControlName).FirstOrDefault
  End Function

#End Region

#Region " Find Parents "

  ' Returns the top level form through which this control is called. 
  ' Will return the original form if the screen is a CCCbaseForm,
  ' otherwise will just call FindTopLevelParent for a screen.
  Public Shared Function FindTopLevelForm(ByVal Child As System.Windows.Forms.Control) As System.Windows.Forms.Form
    ' Child must not be Nothing, because FindForm is called on it directly.
    Dim frm As CCCbaseForm = TryCast(Child.FindForm, CCCbaseForm)
    If frm IsNot Nothing Then
      Return frm.FindOriginalCallingForm
    Else
      ' Falls back to the outermost Form among Child and its ancestors, which may be Child itself.
      Return FindTopLevelParent(Of System.Windows.Forms.Form)(Child)
    End If
  End Function

  ' Returns the top-most parent of the correct type
  Public Shared Function FindTopLevelParent(Of T As Class)(ByVal Child As System.Windows.Forms.Control) As T
    ' RetVal is overwritten by every match on the way up, so the outermost matching ancestor is
    ' returned. Child itself counts as a candidate.
    Dim RetVal As T = Nothing
    While Child IsNot Nothing
      Dim tChild As T = TryCast(Child, T)
      If tChild IsNot Nothing Then
        RetVal = tChild
      End If
      Child = Child.Parent
    End While
    Return RetVal
  End Function

  Public Shared Function FindParent(Of T As Class)(ByVal Child As System.Windows.Forms.Control) As T
    ' Unlike FindTopLevelParent, this returns the nearest match and checks Child itself first.
    While Child IsNot Nothing
      Dim tChild As T = TryCast(Child, T)
      If tChild IsNot Nothing Then
        Return tChild
      End If
      Child = Child.Parent
    End While
    Return Nothing
  End Function

#End Region

#Region " Data Binding "

  Public Shared Function FindValueDataBinding(ByVal ctl As System.Windows.Forms.Control) As System.Windows.Forms.Binding
    Return FindValueDataBinding(ctl, "value")
  End Function

  Public Shared Function FindValueDataBinding(ByVal ctl As System.Windows.Forms.Control, ByVal DataBoundPropertyName As String) As System.Windows.Forms.Binding
    For Each bind As System.Windows.Forms.Binding In ctl.DataBindings
      ' The property name comparison ignores case, so a binding on "Value" matches the default
      ' "value".
      If String.Equals(bind.PropertyName, DataBoundPropertyName, (StringComparison.OrdinalIgnoreCase)) Then
        Return bind
      End If
    Next
    Return Nothing
  End Function

  Public Shared Function GetControlBindingDictionary(ByVal ParentControl As Control) As Dictionary(Of String, Control)
    Dim dict As New Dictionary(Of String, Control)
    ' Get all the child-controls found in ctlParent for datacolumns 
    ' and set up those columns so that their setting of the data gets 
    ' propagated within the same round-trip (so we can run through 
    ' business rules and popup any messages in a timely manner. 
    For Each ctl As Control In FENSALIXFormLibrary.GetAllChildControls(Of Control)(ParentControl, False)
      Dim bind As Binding = Nothing
      ' A single binding is used whatever property it targets; with several, only the one on the
      ' value property is used, and the control is skipped if none exists.
      If ctl.DataBindings.Count = 1 Then
        bind = ctl.DataBindings(0)
      ElseIf ctl.DataBindings.Count >= 1 Then
        bind = FENSALIXFormLibrary.FindValueDataBinding(ctl)
      End If
      ' Keys are binding field names. When two controls bind the same field, the first one met in
      ' pre-order is kept and later ones are ignored.
      If bind IsNot Nothing AndAlso Not dict.ContainsKey(bind.BindingMemberInfo.BindingField) Then
        dict.Add(bind.BindingMemberInfo.BindingField, ctl)
      End If
    Next
    Return dict
  End Function

  ''' <summary>
  ''' Resolved once through reflection because Control.GetState is non-public;
  ''' IsControlSetToBeVisible relies on this handle and falls back if the call fails.
  ''' </summary>
  Private Shared GetStateMethodInfo As System.Reflection.MethodInfo = GetType(Control).GetMethod("GetState", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

  Public Shared Sub SetBindingsToOnPropertyChanged(ByVal ctl As System.Windows.Forms.Control)
    For Each bind As Binding In ctl.DataBindings
      ' Both directions then update on every property change instead of waiting for validation or
      ' formatting.
      bind.ControlUpdateMode = ControlUpdateMode.OnPropertyChanged
      bind.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
    Next
  End Sub

  Public Shared Function ShouldSetFocusToControl(ByVal control As Control) As Boolean
    Dim ctlType As Type = control.GetType
    ' Exact type comparison: classes derived from UIButton or Button fall through to the
    ' edit-control test instead.
    If ctlType Is GetType(UIButton) OrElse ctlType Is GetType(Button) Then
      Return Control.Visible
    Else
      Return (Control.Visible AndAlso IsEditControl(Control))
    End If
  End Function

  Public Shared Function IsEditControl(ByVal control As Control) As Boolean
    Dim ctlType As Type = control.GetType
    ' CalendarCombo and TextBox match only their exact types. MultiColumnCombo matches itself or
    ' derived types. UICheckBase, UIComboBase and EditBase match only derived types, not the base
    ' classes themselves.
    If ctlType Is GetType(Janus.Windows.CalendarCombo.CalendarCombo) Then
      Return True
    ElseIf (ctlType Is GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo)) _
       Or (ctlType.IsSubclassOf(GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo))) Then
      Return True
    ElseIf ctlType.IsSubclassOf(GetType(UICheckBase)) Then
      Return True
    ElseIf ctlType.IsSubclassOf(GetType(UIComboBase)) Then
      Return True
    ElseIf ctlType.IsSubclassOf(GetType(Janus.Windows.GridEX.EditControls.EditBase)) Then
      Return True
    ElseIf ctlType Is GetType(TextBox) Then
      Return True
    Else
      Return False
    End If
  End Function

  Public Shared Function IsControlAvailableToUser(ByVal control As Control) As Boolean
    If control Is Nothing Then
      Return False
    ElseIf Not control.Enabled Then
      Return False
    ElseIf (Not control.Visible) AndAlso (IsControlOnTabPage(control)) Then
      Dim RetVal As Boolean = True
      ' The loop stops at the first ancestor that is not set to be visible and climbs all the way
      ' to the root otherwise.
      While (control IsNot Nothing) AndAlso (RetVal)
        RetVal = RetVal AndAlso (IsControlSetToBeVisible(control))
        control = control.Parent
      End While
      Return RetVal
    Else
      ' Outside tab pages, or when Visible is already True, the combined Visible value is the
      ' answer.
      Return control.Visible
    End If
  End Function

  Private Shared Function IsControlOnTabPage(ByVal control As Control) As Boolean
    Dim tmp As Control = control.Parent
    While tmp IsNot Nothing
      If TypeOf (tmp) Is UITabPage Then
        Return True
      End If
      tmp = tmp.Parent
    End While
    Return False
  End Function

  Public Shared Function IsControlSetToBeVisible(ByVal control As Control) As Boolean
    Dim tabPage As UITabPage = TryCast(control, UITabPage)
    If tabPage IsNot Nothing Then
      ' For a tab page the tab's own TabVisible setting decides, not its Visible value, which also
      ' depends on whether it is selected.
      Return tabPage.TabVisible
    ElseIf control.Visible Then
      Return True
    Else
      Try
        ' Asks the control for its own stored visibility state through the cached non-public
        ' GetState method with the flag shown. Any reflection failure falls back to the combined
        ' Visible value.
        Return CType(GetStateMethodInfo.Invoke(control, New Object() {2 }), Boolean)
      Catch ex As Exception
        Return control.Visible
      End Try
    End If
  End Function

#End Region

#Region " Add a Control "

  Public Shared Sub AddControl(ByVal ParentControl As System.Windows.Forms.Control, ByVal ChildControlToAdd As System.Windows.Forms.Control)
    ' Resize control if the parent has been scaled.
    If BrivaBexStandardAppearanceLibrary.HasControlOrParentBeenScaled(ParentControl) Then
      BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(ChildControlToAdd)
    End If
    ParentControl.Controls.Add(ChildControlToAdd)
    FENSALIXTabOrderManager.SetTabOrder(ChildControlToAdd)
    BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(ChildControlToAdd)
  End Sub

  Friend Shared Sub AddControlSimple(ByVal ParentControl As System.Windows.Forms.Control, ByVal ChildControlToAdd As System.Windows.Forms.Control)
    AddControlSimple(ParentControl, ChildControlToAdd, False)
  End Sub

  ''' <summary>
  ''' Unlike AddControl, this sets neither tab order nor standard appearance; only scaling is
  ''' matched to the parent.
  ''' </summary>
  Friend Shared Sub AddControlSimple(ByVal ParentControl As System.Windows.Forms.Control, ByVal ChildControlToAdd As System.Windows.Forms.Control, ByVal PutControlOnTop As Boolean)
    If BrivaBexStandardAppearanceLibrary.HasControlOrParentBeenScaled(ParentControl) Then
      BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(ChildControlToAdd)
    End If
    ParentControl.Controls.Add(ChildControlToAdd)
    If PutControlOnTop Then
      ' Index 0 in a Controls collection is the front of the z-order, so the new control is drawn
      ' above its siblings.
      ParentControl.Controls.SetChildIndex(ChildControlToAdd, 0)
    End If
  End Sub
#End Region

#Region " Find Components "

  Public Shared Function FindComponents(ByVal Control As System.Windows.Forms.Control, ByVal typ As System.Type) As Container
    ' DeclaredOnly means the field must be declared on typ itself; a components field inherited
    ' from a base class is not found through a derived type.
    Dim FoundField As System.Reflection.FieldInfo = typ.GetField("components", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.DeclaredOnly)
    If FoundField IsNot Nothing Then
      Dim RetVal As Container = TryCast(FoundField.GetValue(Control), Container)
      If RetVal Is Nothing Then
        ' A missing container is created and stored back on the control, so later calls return the
        ' same instance.
        RetVal = New Container
        FoundField.SetValue(Control, RetVal)
      End If
      Return RetVal
    End If
    ' Nothing signals that typ declares no components field.
    Return Nothing
  End Function

  Public Shared Function FindComponents(ByVal Control As System.Windows.Forms.Control) As Container
    ' Uses the runtime type, so the control's most derived class must declare the field.
    Dim ctlType As System.Type = Control.GetType
    Return FindComponents(Control, ctlType)
  End Function

  Public Shared Function FindObjectsInComponents(Of T)(ByVal parentControl As Control) As T()
    ' Only components whose type is exactly T are returned; subclasses of T are excluded.
    Return (From comp In FindComponents(parentControl).Components.Cast(Of Object)() Where comp.GetType Is GetType(T)).Cast(Of T)().ToArray
  End Function

#End Region

#Region " Autosizing "

  Public Shared Sub CenterFormToOwner(ByVal form As Form, ByVal Owner As Form)
    If form IsNot Nothing And Owner IsNot Nothing Then
      form.StartPosition = FormStartPosition.Manual
      ' The position is relative to the owner's client area, not the screen. Example: an 800x600
      ' client area and a 300x200 form give (250,200); a larger form clamps to 0.
      Dim top As Integer = (Owner.ClientSize.Height \ 2) - (form.Height \ 2)
      If (top < 0) Then
        top = 0
      End If
      Dim Left As Integer = (Owner.ClientSize.Width \ 2) - (form.Width \ 2)
      If Left < 0 Then
        Left = 0
      End If
      form.Location = New System.Drawing.Point(Left, top)
    End If
  End Sub

  Public Shared Sub MoveFormWithinOwner(ByVal form As Form, ByVal Owner As Form, ByVal Location As AnchorStyles, ByVal FormIsEmbeddedAsAChildForm As Boolean)
    If form IsNot Nothing And Owner IsNot Nothing Then
      form.StartPosition = FormStartPosition.Manual

      Dim top As Integer
      ' A form taller than the owner is put at 0 and gets no owner offset, even when it is not
      ' embedded.
      If form.Height > Owner.Height Then
        top = 0
      Else
        ' Top is checked before Bottom, so both flags mean a top placement; with neither, the form
        ' is centred using the owner's outer height.
        If (Location And AnchorStyles.Top) = AnchorStyles.Top Then
          top = 4
        ElseIf (Location And AnchorStyles.Bottom) = AnchorStyles.Bottom Then
          ' The 4-pixel margin keeps the form off the edge. Example: owner height 600 and form
          ' height 200 give 396.
          top = Owner.Height - form.Height - 4
        Else
          top = (Owner.Height \ 2) - (form.Height \ 2)
        End If
        If (top < 0) Then
          top = 0
        End If
        If (Not FormIsEmbeddedAsAChildForm) Then
          ' A form that is not embedded is placed in the same coordinates as the owner, so the
          ' owner's own position is added.
          top += Owner.Location.Y
        End If
      End If

      Dim Left As Integer
      If form.Width > Owner.Width Then
        Left = 0
      Else
        ' Left is checked before Right, mirroring the vertical rules. Example: owner width 800,
        ' form width 300 and Right give 496, plus Owner.Location.X when not embedded.
        If (Location And AnchorStyles.Left) = AnchorStyles.Left Then
          Left = 4
        ElseIf (Location And AnchorStyles.Right) = AnchorStyles.Right Then
          Left = Owner.Width - form.Width - 4
        Else
          Left = (Owner.Width \ 2) - (form.Width \ 2)
        End If
        If Left < 0 Then
          Left = 0
        End If
        If (Not FormIsEmbeddedAsAChildForm) Then
          Left += Owner.Location.X
        End If
      End If
      Dim NewLocation As New System.Drawing.Point(Left, top)
      form.Location = NewLocation
    End If
  End Sub

  ''' <summary>
  ''' Margin in pixels taken from each side of the parent's client area by GetAvailableSize.
  ''' </summary>
  Public Shared Property ChildFormPadding As Integer = 15

  Public Shared Sub AutoResizeForm(ByVal ParentForm As Form, ByVal ChildForm As Form)
    Dim ParentFreeSpace As Size = GetAvailableSize(ParentForm)
    Dim fensalixForm As CCCbaseForm = TryCast(ChildForm, CCCbaseForm)
    ' A CCCbaseForm that asks to be maximised is sized to exactly the available space. All other
    ' forms are only shrunk to fit and never grown.
    If (fensalixForm IsNot Nothing) AndAlso (fensalixForm.MaximiseWhenOpening) Then
      ChildForm.Size = ParentFreeSpace
    Else
      If ChildForm.Width > ParentFreeSpace.Width Then
        ChildForm.Width = ParentFreeSpace.Width
      End If
      If ChildForm.Height > ParentFreeSpace.Height Then
        ChildForm.Height = ParentFreeSpace.Height
      End If
    End If
  End Sub

  Public Shared Function GetAvailableSize(ByVal ParentForm As Form) As Size
    ' Calculate the available space within the parent form.
    Dim ClientSize As Size = ParentForm.ClientSize
    ' Padding is taken from both sides only when the dimension is larger than twice the padding.
    ' Example: 800x600 becomes 770x570, while a width of 30 or less is left unchanged.
    If ClientSize.Width > (ChildFormPadding * 2) Then
      ClientSize.Width -= (ChildFormPadding * 2)
    End If
    If ClientSize.Height > (ChildFormPadding * 2) Then
      ClientSize.Height -= (ChildFormPadding * 2)
    End If
    Return ClientSize
  End Function


  Public Shared Sub AutoShrinkForm(ByVal ParentForm As Form, ByVal ChildForm As Form)
    ' Uses the full client area without ChildFormPadding, then moves the form back inside.
    Dim ClientSize As Size = ParentForm.ClientSize
    If ChildForm.Width > ClientSize.Width Then
      ChildForm.Width = ClientSize.Width
    End If
    If ChildForm.Height > ClientSize.Height Then
      ChildForm.Height = ClientSize.Height
    End If

    AutoMoveForm(ParentForm, ChildForm)
  End Sub

  Public Shared Sub AutoMoveForm(ByVal ParentForm As Form, ByVal ChildForm As Form)
    ' Nothing is moved while the parent is minimised.
    If ParentForm.WindowState <> FormWindowState.Minimized Then

      Dim ClientSize As Size = ParentForm.ClientSize
      If ChildForm.Right > ClientSize.Width Then
        ' The form shifts left by its overflow, but never past Left 0. Example: client width 800
        ' and a form spanning 600 to 900 move to Left 500. A form at Left 50 with the same
        ' overflow stops at 0 and still overflows.
        Dim diff As Integer = (ChildForm.Right - ClientSize.Width)
        If diff > ChildForm.Left Then
          diff = ChildForm.Left
        End If
        ChildForm.Left -= diff
      End If
      If ChildForm.Bottom > ClientSize.Height Then
        ' Same rule vertically: the form shifts up by the overflow, but never above Top 0.
        Dim diff As Integer = (ChildForm.Bottom - ClientSize.Height)
        If diff > ChildForm.Top Then
          diff = ChildForm.Top
        End If
        ChildForm.Top -= diff
      End If

    End If
  End Sub


#End Region

#Region " Screen fitting "

  ''' <summary>
  ''' Ensures that the whole form is visible on the screen - if not, to moves 
  ''' the form until it is visible again. 
  ''' </summary>
  ''' <param name="FormToMakeVisible">The form to move onto the visible screen.</param>
  Public Shared Sub EnsureWholeFormIsVisibleOnScreen(ByVal FormToMakeVisible As System.Windows.Forms.Form)
    FENSALIXCheck.CheckNotNothing(FormToMakeVisible, "FormToMakeVisible")
    Dim ParentScreen As Screen = Screen.FromControl(FormToMakeVisible)
    ' DesktopBounds and WorkingArea are in screen coordinates, which excludes areas such as the
    ' taskbar.
    If Not ParentScreen.WorkingArea.Contains(FormToMakeVisible.DesktopBounds) Then
      If ParentScreen.WorkingArea.Size.Width > FormToMakeVisible.Size.Width Then
        ' A form as large as or larger than the working area in either dimension is left where it
        ' is.
        If ParentScreen.WorkingArea.Size.Height > FormToMakeVisible.Size.Height Then
          ' Check to see if this needs moving at all.
          If FormToMakeVisible.DesktopBounds.Right > ParentScreen.WorkingArea.Right Then
            FormToMakeVisible.Left += (ParentScreen.WorkingArea.Right - FormToMakeVisible.DesktopBounds.Right)
          ElseIf FormToMakeVisible.DesktopBounds.Left < ParentScreen.WorkingArea.Left Then
            FormToMakeVisible.Left += (ParentScreen.WorkingArea.Left - FormToMakeVisible.DesktopBounds.Left)
          End If
          If FormToMakeVisible.DesktopBounds.Bottom > ParentScreen.WorkingArea.Bottom Then
            FormToMakeVisible.Top += (ParentScreen.WorkingArea.Bottom - FormToMakeVisible.DesktopBounds.Bottom)
          ElseIf FormToMakeVisible.DesktopBounds.Top < ParentScreen.WorkingArea.Top Then
            FormToMakeVisible.Top += (ParentScreen.WorkingArea.Top - FormToMakeVisible.DesktopBounds.Top)
          End If
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Ensures that the whole form rectangle is visible within the parent form - if not, to moves 
  ''' the rectangle until it is visible again. 
  ''' </summary>
  ''' <param name="FormRectangle">The rectangle to move within the available space on the parent form.</param>
  Public Shared Function EnsureWholeFormIsVisibleOnParentForm(ByVal FormRectangle As Rectangle, ByVal ParentForm As System.Windows.Forms.Form) As Rectangle
    Dim CastParentForm As CCCbaseForm = TryCast(ParentForm, CCCbaseForm)
    If CastParentForm IsNot Nothing Then
      ' The bounds come from the original calling form of a CCCbaseForm, not from the form that
      ' was passed in.
      ParentForm = CastParentForm.FindOriginalCallingForm
    End If
    ' The parent is modelled at origin (0,0) with its outer size, so FormRectangle must be in
    ' parent-relative coordinates.
    Dim ParentScreen As Rectangle = New Rectangle(New Point(0, 0), ParentForm.Size)
    If Not ParentScreen.Contains(FormRectangle) Then
      If ParentScreen.Size.Width > FormRectangle.Size.Width Then
        If ParentScreen.Size.Height > FormRectangle.Size.Height Then
          ' Check to see if this needs moving at all.
          Dim NewLoc As Point = FormRectangle.Location
          If FormRectangle.Right > ParentScreen.Right Then
            ' Example: a parent of 800x600 and a rectangle at (700,100) sized 200x100 overflow by
            ' 100 on the right, so X becomes 600.
            NewLoc.X = FormRectangle.Left + (ParentScreen.Right - FormRectangle.Right)
          ElseIf FormRectangle.Left < ParentScreen.Left Then
            NewLoc.X = FormRectangle.Left + (ParentScreen.Left - FormRectangle.Left)
          End If
          If FormRectangle.Bottom > ParentScreen.Bottom Then
            NewLoc.Y = FormRectangle.Top + (ParentScreen.Bottom - FormRectangle.Bottom)
          ElseIf FormRectangle.Top < ParentScreen.Top Then
            NewLoc.Y = FormRectangle.Top + (ParentScreen.Top - FormRectangle.Top)
          End If
          ' Rectangle is a value type, so only the returned copy carries the new location; the
          ' caller's rectangle is unchanged.
          FormRectangle.Location = NewLoc
        End If
      End If
    End If
    Return FormRectangle
  End Function


  Public Shared Sub EnsureWholeFormIsVisibleOnEdgeOfControl(ByVal ParentScreen As System.Windows.Forms.Form, ByVal FormToMakeVisible As Form, ByVal OwnerControl As Control)
    FENSALIXCheck.CheckNotNothing(FormToMakeVisible, "FormToMakeVisible")
    Dim NewLocationChanged As Boolean
    Dim NewLocation As System.Drawing.Point = New System.Drawing.Point(FormToMakeVisible.Location.X, FormToMakeVisible.Location.Y)

    'check X
    Dim XDistance As Integer = (ParentScreen.Location.X + ParentScreen.Width) - (FormToMakeVisible.Location.X + FormToMakeVisible.Width)
    Dim OldLeftX As Integer = FormToMakeVisible.Location.X
    If XDistance < 0 Then
      ' figure out how far we are off. 
      Dim Diff As Integer = (0 - XDistance)
      ' Shift Left only as far as we can without making it offscreen.
      If Diff > OldLeftX Then
        Diff = OldLeftX
      End If
      NewLocation = New System.Drawing.Point(NewLocation.X - Diff, NewLocation.Y)
      NewLocationChanged = True
    End If

    'Check Y
    Dim YDistance As Integer = (ParentScreen.Location.Y + ParentScreen.Height) - (FormToMakeVisible.Location.Y + FormToMakeVisible.Height)
    Dim OldLeftY As Integer = NewLocation.Y
    If YDistance < 0 Then
      ' Only a form whose height is less than its current Y is lifted, which leaves room to move
      ' it upward by its own height.
      If FormToMakeVisible.Height < OldLeftY Then

        GetLocationOfControlOnParent(OwnerControl, ParentScreen)

        ' The form moves up by its own height plus the owner control's height. If it sat directly
        ' below the owner, its bottom edge now lines up with the owner's top edge.
        NewLocation = New System.Drawing.Point(NewLocation.X, FormToMakeVisible.Location.Y - (FormToMakeVisible.Height + OwnerControl.Height))
        NewLocationChanged = True

      End If
    End If

    ' Location is assigned once, and only when the X or Y adjustment actually fired.
    If NewLocationChanged Then
      FormToMakeVisible.Location = NewLocation
    End If

  End Sub

#End Region


End Class
