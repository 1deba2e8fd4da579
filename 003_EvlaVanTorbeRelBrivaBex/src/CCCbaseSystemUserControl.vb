Imports System.ComponentModel

Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Root CCC user control
''' </summary>
Partial Public Class CCCbaseSystemUserControl
    Inherits UserControl
    Implements ICCCAutoTabOrder

    ''' <summary>
    ''' Defaults to False, so SetTabOrder exits at once for this control unless a caller sets Auto
    ''' or True.
    ''' </summary>
    Private m_AutoTabOrder As AutoBoolean = AutoBoolean.False

#Region "Properties"
    ''' <summary>
    ''' Gets or sets the AutoTabOrder property
    ''' </summary>
    ''' <remarks>This property adds the autotaborder functionality that will set the correct tab order on all the controls of this 
    ''' parent form</remarks>
    <Browsable(False), DefaultValue(GetType(AutoBoolean), "False")>
    Public Property AutoTabOrder As AutoBoolean Implements ICCCAutoTabOrder.AutoTabOrder
        Get
            Return m_AutoTabOrder
        End Get
        Set(ByVal Value As AutoBoolean)
            m_AutoTabOrder = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property IsDesignTime As Boolean
        Get
            ' FindForm returns Nothing before the control is on a form, and TryCast gives Nothing
            ' for other form types; both fall back to the environment check.
            Dim CCCbaseFormSelf = TryCast(Me.FindForm(), CCCbaseForm)

            If CCCbaseFormSelf IsNot Nothing Then
                Return CCCbaseFormSelf.IsDesignTime
            Else
                Return CCCEnvironmentLibrary.IsDesignTime()
            End If
        End Get
    End Property
#End Region

End Class
