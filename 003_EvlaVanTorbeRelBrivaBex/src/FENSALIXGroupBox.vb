Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.EditControls
Imports System.ComponentModel

<ToolboxItem(True), DesignTimeVisible(True), DefaultBindingProperty("BindableValue")> _
Public Class FENSALIXGroupBox
    Inherits UIGroupBox
    Implements ICCCAutoTabOrder

#Region "Declarations"
    Private m_intBindableValue As Integer? = Nothing
    Private m_blnBindableValueIsBeingSet As Boolean = False
    Private m_blnCheckboxIsBeingChangedByUser As Boolean = False
#End Region

#Region "Events"
    Public Event BindableValueChanged As EventHandler
#End Region
#Region "Custom Binding"
    <Bindable(True)>
    Public Property BindableValue As Integer?
        Get
            Return m_intBindableValue
        End Get

        Set(ByVal value As Integer?)
            ' The flag makes the CheckedChanged events raised by SetControls return early, so they
            ' do not overwrite the value being set. Finally clears it even when SetControls
            ' throws.
            m_blnBindableValueIsBeingSet = True
            Try
                ' The setter always refreshes the buttons, but it raises the event only when the
                ' value actually changed.
                Dim blnValueChanged As Boolean = Not Object.Equals(value, m_intBindableValue)
                m_intBindableValue = value
                SetControls()

                If blnValueChanged Then OnBindableValueChanged()
            Catch ex As Exception
                Throw
            Finally
                m_blnBindableValueIsBeingSet = False
            End Try
        End Set
    End Property

#End Region

    ''' <summary>
    ''' When the controls are added, we need to add events to the 
    ''' radio buttons
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)

        Dim optRadioButton As UIRadioButton = TryCast(e.Control, UIRadioButton)
        If Not optRadioButton Is Nothing Then
            ' Only buttons added directly to this box are handled.
            AddHandler optRadioButton.CheckedChanged, AddressOf RadioButton_CheckChanged
            AddHandler optRadioButton.KeyDown, AddressOf opt_KeyDown
        End If
    End Sub
#Region " BindableValueChanged Event "
    Protected Overridable Sub OnBindableValueChanged()
        RaiseEvent BindableValueChanged(Me, New System.EventArgs)
    End Sub
#End Region
#Region "Handle changes"
    Private Sub RadioButton_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'If a selected index is being set, performing the normal
        'Handle_CheckChanged will overwrite the value set for the 
        'radio button that the developer wants selected by setting
        'it to be the value of the radio button that was checked
        'when the selection is changed.
        If m_blnBindableValueIsBeingSet Then Exit Sub

        ' If writing to the data source causes BindableValue to be set again, SetControls returns
        ' early on this flag, so the buttons are not reset while a click is still being handled.
        m_blnCheckboxIsBeingChangedByUser = True

        Try
            Dim rdoCurr As UIRadioButton = TryCast(sender, UIRadioButton)
            If Not rdoCurr Is Nothing Then
                ' Unchecking a sibling also raises CheckedChanged. Only the newly checked button
                ' carries the value.
                If rdoCurr.Checked Then

                    'We are only going to assign values based on radio buttons that are currently checked
                    'and assign that to the binding value
                    m_intBindableValue = GetOptionValue(rdoCurr)

                    If DataBindings.Count > 0 AndAlso DataBindings("BindableValue") IsNot Nothing Then
                        ' This pushes the value to the data source now instead of waiting for
                        ' validation.
                        DataBindings("BindableValue").WriteValue()
                    End If
                    OnBindableValueChanged()
                End If
            End If
        Catch ex As Exception
            Throw
        Finally
            m_blnCheckboxIsBeingChangedByUser = False
        End Try
    End Sub
#End Region

#Region "Setting Controls"
    ''' <summary>
    ''' Cycles thru the controls in the group and sets the radio selections appropriately
    ''' </summary>
    Private Sub SetControls()

        If m_blnCheckboxIsBeingChangedByUser Then Exit Sub

        'First, uncheck all the radio buttons
        Dim radControls As Control
        ' Unchecking everything first matters when no button matches. For example, a value of 3
        ' with buttons for 1 and 2 leaves none checked.
        For Each radControls In Me.Controls
            Dim optCurr As UIRadioButton = TryCast(radControls, UIRadioButton)
            If Not optCurr Is Nothing Then
                optCurr.Checked = False
            End If
        Next

        'Then go thru and check the one that is selected based on the Value field
        For Each radControls In Me.Controls
            Dim optCurr As UIRadioButton = TryCast(radControls, UIRadioButton)
            If Not optCurr Is Nothing Then
                CheckRadioButtonBasedOnOptionValue(optCurr, m_intBindableValue)
            End If
        Next

    End Sub
#End Region

#Region "Convenience Routines"
    Private Shared Function GetOptionValue(ByVal optRadioButton As UIRadioButton) As Integer?
        Dim retValue As Integer? = Nothing

        Dim curr As FENSALIXRadioButton = TryCast(optRadioButton, FENSALIXRadioButton)
        If Not curr Is Nothing Then
            ' A set OptionValue takes priority. The tag is read only when OptionValue is empty.
            If curr.OptionValue.HasValue Then retValue = curr.OptionValue.Value
        End If

        'If we haven't set a value here, then we should get it from the tag
        If Not retValue.HasValue Then
            Dim objTag As Object = optRadioButton.GetTag()
            If FENSALIXBlankLibrary.IsBlank(objTag) Then
                retValue = Nothing
            Else
                Try
                    ' A tag of "2" gives 2, and "2.5" rounds to 2. Text that is not a number or is
                    ' out of range is swallowed, so the button gives Nothing.
                    retValue = CInt(objTag.ToString())
                Catch ex As Exception
                    'In the off chance it's NOT a number, we're done.
                End Try
            End If
        End If

        Return retValue
    End Function
    ''' <summary>
    ''' Sets the radio button option to be selected if it has the specified value
    ''' </summary>
    ''' <param name="optRadioButton">The radiobutton to be checked</param>
    ''' <param name="Value">The value owned by the entire group box that we want to see if it is checked</param>
    ''' <remarks></remarks>
    Private Shared Sub CheckRadioButtonBasedOnOptionValue(ByVal optRadioButton As UIRadioButton, ByVal Value As Integer?)

        Dim intIntOptionValue As Integer? = GetOptionValue(optRadioButton)

        'if the Value is blank, then we want to check the one having no value
        If Not Value.HasValue AndAlso Not intIntOptionValue.HasValue Then
            optRadioButton.Checked = True
            Exit Sub
        End If

        ' If either side is Nothing, the result is Nothing, and GetValueOrDefault treats that as
        ' not checked.
        Dim blnOptionIsChecked? As Boolean = If(Value.HasValue And intIntOptionValue.HasValue, Value.GetValueOrDefault = intIntOptionValue.GetValueOrDefault, Nothing)

        If blnOptionIsChecked.GetValueOrDefault Then
            optRadioButton.Checked = True
        End If

    End Sub
#End Region

    Private Sub opt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' This raises the group box's own KeyDown for keys pressed on a button.
        MyBase.OnKeyDown(e)

        If e.KeyCode = Keys.Delete Then
            Me.BindableValue = Nothing
        End If

    End Sub

    Protected Overrides Sub ScaleControl(factor As System.Drawing.SizeF, specified As System.Windows.Forms.BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub

    <Browsable(True), DefaultValue(GetType(AutoBoolean), "Auto"), Description("Specify whether or not to have the tab order auto-generated for this container.")> _
    Public Property AutoTabOrder As AutoBoolean = AutoBoolean.Auto Implements ICCCAutoTabOrder.AutoTabOrder

End Class
