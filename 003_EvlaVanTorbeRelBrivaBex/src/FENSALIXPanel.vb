' Keeps per-control scaling flags by storing a ControlExtensionProperites object in the control's
' Tag, while GetTag and SetTag still let callers use their own tag value.
' EnsureHasControlExtensionProperites wraps the control on first use and moves any existing Tag
' into OldTag. After that, code reading Tag directly sees the wrapper rather than its own value.
' FENSALIXPanel uses these helpers to mark itself scaled, gives child panels default padding and
' exposes the auto tab order setting.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Module ControlExtensions
    ''' <summary>
    ''' Returns the existing wrapper or creates one, replacing Tag.
    ''' </summary>
    Private Function EnsureHasControlExtensionProperites(ctl As System.Windows.Forms.Control) As ControlExtensionProperites
        Dim props = TryCast(ctl.Tag, ControlExtensionProperites)
        If props Is Nothing Then
            props = New ControlExtensionProperites
            If ctl.Tag IsNot Nothing Then props.OldTag = ctl.Tag
            ctl.Tag = props
        End If
        Return props
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetHasControlBeenScaled(ctl As System.Windows.Forms.Control) As Boolean
        Dim Result As Boolean
        ' A Nothing Tag yields False without creating a wrapper. A non-Nothing foreign Tag gets
        ' wrapped as a side effect of this read.
        If ctl.Tag Is Nothing Then
            Result = False
        Else
            Result = EnsureHasControlExtensionProperites(ctl).HasControlBeenScaled
        End If
        Return Result
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub SetHasControlBeenScaled(ctl As System.Windows.Forms.Control, HasBeenScaled As Boolean)
        EnsureHasControlExtensionProperites(ctl).HasControlBeenScaled = HasBeenScaled
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetHasControlFontBeenScaled(ctl As System.Windows.Forms.Control) As Boolean
        Dim Result As Boolean
        If ctl.Tag Is Nothing Then
            Result = False
        Else
            Result = EnsureHasControlExtensionProperites(ctl).HasControlFontBeenScaled
        End If
        Return Result
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub SetHasControlFontBeenScaled(ctl As System.Windows.Forms.Control, HasBeenScaled As Boolean)
        EnsureHasControlExtensionProperites(ctl).HasControlFontBeenScaled = HasBeenScaled
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub SetTag(ctl As System.Windows.Forms.Control, value As Object)
        ' This always installs the wrapper, even when value is Nothing, and stores the caller's
        ' value in OldTag.
        EnsureHasControlExtensionProperites(ctl).OldTag = value
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetTag(ctl As System.Windows.Forms.Control) As Object
        Dim Result As Object
        If ctl.Tag Is Nothing Then
            Result = Nothing
        Else
            ' An unwrapped Tag is returned as it is, so GetTag works the same before and after any
            ' flag has been set.
            Dim p = TryCast(ctl.Tag, EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites)
            If p IsNot Nothing Then
                Result = p.OldTag
            Else
                Result = ctl.Tag
            End If
        End If
        Return Result
    End Function
End Module
''' <summary>
''' Holds the flags and the displaced tag. The attributes keep the designer from writing these
''' properties into generated code.
''' </summary>
Public Class ControlExtensionProperites
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HasControlBeenScaled As Boolean

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HasControlFontBeenScaled As Boolean

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property OldTag As Object
End Class
<ToolboxItem(True)>
<DesignTimeVisible(True)>
Partial Public Class FENSALIXPanel
    Implements ICCCAutoTabOrder

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so InitializeComponent
        ' happens before the panel joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If container IsNot Nothing Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        Dim CurrentPanel = TryCast(e.Control, Panel)
        If CurrentPanel IsNot Nothing Then
            ' Padding.All is 0 only when all four sides are 0, and it is -1 when the sides differ.
            ' A child panel with any custom padding is therefore left alone, and one with none
            ' gets 3 pixels on each side.
            If CurrentPanel.Padding.All = 0 Then
                CurrentPanel.Padding = New Padding(3)
            End If
        End If
    End Sub

    Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ' The flag is set after the base scaling, so readers of GetHasControlBeenScaled see True
        ' only once the bounds have changed.
        ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub

    ''' <summary>
    ''' The initial value matches the DefaultValue attribute, so the designer omits the property
    ''' from generated code while it is Auto.
    ''' </summary>
    Private m_AutoTabOrder As AutoBoolean = AutoBoolean.Auto
    <Browsable(True),
        Description("Specify whether or not to have the tab order auto-generated for this container."),
        DefaultValue(GetType(AutoBoolean), "Auto")>
    Public Property AutoTabOrder As AutoBoolean Implements ICCCAutoTabOrder.AutoTabOrder
        Get
            Return m_AutoTabOrder
        End Get
        Set(value As AutoBoolean)
            m_AutoTabOrder = value
        End Set
    End Property
End Class
