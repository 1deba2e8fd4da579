' Provides a combo box listing installed font families that offer regular, bold, italic and
' underline styles. The chosen family name is exposed through the bindable BindableValue property.
' Double-clicking the control or its text box opens a FontDialog, and OK writes the family name
' back. Any text change raises BindableValueChanged. Option Compare Text makes the font name
' comparison ignore case.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Drawing.Text
Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.DefaultBindingProperty("BindableValue")> _
Public Class FENSALIXFontPicker : Inherits FENSALIXComboBox
    Private m_dlg As System.Windows.Forms.FontDialog = New FontDialog()

    Public Sub PopulateFontList()
        Me.Items.Clear()
        Dim FontsCollection As New System.Drawing.Text.InstalledFontCollection()
        Dim FontFamilies() As FontFamily = FontsCollection.Families
        For Each FontFamily As FontFamily In FontFamilies
            ' Families that lack any of the four styles are left out of the list.
            If FontFamily.IsStyleAvailable(Drawing.FontStyle.Regular) AndAlso _
             FontFamily.IsStyleAvailable(Drawing.FontStyle.Bold) AndAlso _
             FontFamily.IsStyleAvailable(Drawing.FontStyle.Italic) AndAlso _
             FontFamily.IsStyleAvailable(Drawing.FontStyle.Underline) Then

                Me.Items.Add(FontFamily.Name, FontFamily.Name)
            End If
        Next
    End Sub

    Public Event BindableValueChanged As EventHandler

    <System.ComponentModel.Bindable(True)> _
    Public Property BindableValue() As String
        Get
            ' Returns Nothing when the text is not one of the listed items, so bound data never
            ' receives an unlisted font name.
            If Me.HasText AndAlso Not Me.NotInList Then
                Return Me.Text
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Setting Text goes through OnTextChanged, which raises BindableValueChanged, so
            ' binding is told about programmatic changes as well.
            Me.Text = value
            Me.HasText = True
        End Set
    End Property

    Protected Overridable Sub OnBindableValueChanged(ByVal e As EventArgs)
        RaiseEvent BindableValueChanged(Me, e)
    End Sub

    Public Sub New()
        MyBase.New()

        Me.AllowChangeFontSize = False
        Me.ComboStyle = Janus.Windows.EditControls.ComboStyle.Combo
        Me.HasText = True
        ' The inner text box takes its own double-clicks, so it is wired to open the dialog too.
        AddHandler Me.TextBox.MouseDoubleClick, AddressOf txt_DoubleClick
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Me.HasText = True
        MyBase.OnTextChanged(e)
        Me.OnBindableValueChanged(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the value by setting it to Nothing, and the key is still passed on to
            ' the base.
            Me.BindableValue = Nothing
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Me.OpenFontBrowsingDialog()
    End Sub

    Private Sub OpenFontBrowsingDialog()
        With m_dlg
            Dim objOriginalFont As Font = m_dlg.Font
            ' The font is preloaded only when the dialog's font has a different name. A failing
            ' Font constructor is ignored, and the dialog keeps its font.
            If objOriginalFont.Name <> Me.BindableValue Then
                Try
                    If Not Me.AllowChangeFontSize Then
                        m_dlg.Font = New Font(Me.BindableValue, 12, GraphicsUnit.Point)
                    Else
                        m_dlg.Font = New Font(Me.BindableValue, objOriginalFont.SizeInPoints, GraphicsUnit.Point)
                    End If
                Catch ex As Exception
                End Try
            End If
            .ShowApply = False
            .ShowHelp = False
            .AllowScriptChange = False
            .ShowEffects = False
            .ShowHelp = False
            .ShowColor = False
            ' With size changes off, MinSize and MaxSize are both 12, so the dialog allows only 12
            ' point, matching the preloaded font. Otherwise 6 to 72 is allowed.
            If Not Me.AllowChangeFontSize Then
                .MaxSize = 12
                .MinSize = 12
            Else
                .MaxSize = 72
                .MinSize = 6
            End If
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only the family name is kept; the size and style picked in the dialog are
                ' dropped.
                Me.BindableValue = .Font.FontFamily.Name
            End If
        End With
    End Sub

    Private Overloads Sub txt_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OpenFontBrowsingDialog()
    End Sub

    ''' <summary>
    ''' The dialog is created with the control, so it is disposed here after the base clean-up.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If Not m_dlg Is Nothing Then
            m_dlg.Dispose()
        End If
    End Sub

    Public Property AllowChangeFontSize() As Boolean
    ''' <summary>
    ''' Reads and writes the dialog's font directly, so a value set here is what the next dialog
    ''' preloads or compares.
    ''' </summary>
    Public Property FontDialogSelectedFont() As Font
        Get
            Return m_dlg.Font
        End Get
        Set(ByVal value As Font)
            m_dlg.Font = value
        End Set
    End Property
End Class
