Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The program's button: a Janus UIButton that takes one of the standard button sizes.
''' Regular is 96 x 32, RegularNarrow 40 x 32, SmallSquare and DetailsButon 26 x 26; the custom
''' widths keep their width and take the standard height (32 or 26); Custom keeps its own size.
''' </summary>
<System.ComponentModel.Description("Button with the standard sizes")>
Public Class FENSALIXButton
    Inherits Janus.Windows.EditControls.UIButton

    Private m_StandardButtonSize As StandardButtonSize = StandardButtonSize.Regular

    Public Sub New()
        MyBase.New()
        ApplyStandardButtonSize()
    End Sub

    <DefaultValue(GetType(StandardButtonSize), "Regular")>
    <Description("The standard size of the button; Custom keeps the size set on it.")>
    Public Property StandardButtonSize As StandardButtonSize
        Get
            Return m_StandardButtonSize
        End Get
        Set(ByVal value As StandardButtonSize)
            m_StandardButtonSize = value
            ApplyStandardButtonSize()
        End Set
    End Property

    Private Sub ApplyStandardButtonSize()
        Dim sz = GetStandardSize(Me.Size)
        If sz <> Me.Size Then Me.Size = sz
    End Sub

    Private Function GetStandardSize(ByVal Requested As Size) As Size
        Select Case m_StandardButtonSize
            Case StandardButtonSize.Regular
                Return New Size(96, 32)
            Case StandardButtonSize.RegularNarrow
                Return New Size(40, 32)
            Case StandardButtonSize.RegularCustomWidth
                Return New Size(Requested.Width, 32)
            Case StandardButtonSize.SmallSquare, StandardButtonSize.DetailsButon
                Return New Size(26, 26)
            Case StandardButtonSize.SmallCustomWidth
                Return New Size(Requested.Width, 26)
            Case Else
                Return Requested
        End Select
    End Function

    <Browsable(False)>
    Public ReadOnly Property IsDesignTime As Boolean
        Get
            Dim cf As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)
            If cf Is Nothing Then
                Return FENSALIXEnvironmentLibrary.IsDesignTime
            Else
                Return cf.IsDesignTime
            End If
        End Get
    End Property

End Class
