''' <summary>
''' Shows a data field's image stored as a byte array in a picture box, and keeps those bytes as the
''' field's value. Incoming bytes are stored in a private array and decoded into the picture box.
''' The array is handed back unchanged when the value is read. The find button opens a file dialog
''' and loads the chosen file's bytes as the new value, and the Delete key clears it.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
Public Class FENSALIXImageField
    Inherits FENSALIXField

    Private WithEvents m_PictureBox As FENSALIXPictureBox

    Sub New()
        MyBase.new()

        ' Set before the edit control exists, because CreateEditControl copies this mode into the
        ' new picture box. A later change does not reach a box that is already created.
        ImageSizeMode = PictureBoxSizeMode.Zoom

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ShowFindButtonOverride = True
        CustomFindButtonToolTipText = "Click to browse for image"

    End Sub

    <System.ComponentModel.DefaultValue(PictureBoxSizeMode.Zoom)> _
    Public Property ImageSizeMode As PictureBoxSizeMode

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Property FileName As String

    Protected Overrides Function CreateEditControl(ByVal ColumnName As String, ByVal ControlType As VallaDor.FENSALIXFieldType, ByVal LookupType As VallaDor.LookupType?, LookupDatabaseLogicalName As String, LookupDataSourceName As String, LookupKeyField As String, ByVal MaxTextLength As Integer, ByVal CustomFormat As String, ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, ByVal Row As VallaDor.FENSALIXDataRow, MainDataTableName As String, ByVal ControlWidth As Integer, ByVal RangeMinValue As String, ByVal RangeMaxValue As String, LookupDataViewID As Guid?) As System.Windows.Forms.Control

        m_PictureBox = New FENSALIXPictureBox()
        m_PictureBox.SizeMode = ImageSizeMode

        ' Both branches use the same 3D border; only the background colour shows whether the field
        ' is read-only.
        If IsReadOnly Then
            m_PictureBox.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
            m_PictureBox.BorderStyle = BorderStyle.Fixed3D
        Else
            m_PictureBox.BackColor = BrivaBexStandardAppearanceLibrary.EditableColourField
            m_PictureBox.BorderStyle = BorderStyle.Fixed3D
        End If

        m_PictureBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Left

        Return m_PictureBox
    End Function

    ''' <summary>
    ''' TryCast gives Nothing for any value that is not a byte array, such as DBNull, so the image
    ''' is cleared instead of an exception being thrown.
    ''' </summary>
    Protected Overrides Sub SetControlValue(ByVal ctl As System.Windows.Forms.Control, ByVal Value As Object, ByVal Row As System.Data.DataRow, ByVal BoundColumnName As String, ByVal PlaceCursorAtEnd As Boolean)
        Dim b() As Byte = TryCast(Value, Byte())
        SetImage(ctl, b)
    End Sub

    Protected Overrides Function GetControlValue(ByVal Control As System.Windows.Forms.Control, ByVal FieldType As VallaDor.FENSALIXFieldType) As Object

        Return GetImage(Control)
    End Function

    Protected Sub SetImage(ByVal ctl As System.Windows.Forms.Control, ByVal Value As Byte())

        ' Controls that are not picture boxes are ignored: the stored bytes are not touched and no
        ' change is signalled.
        If VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl.GetType, GetType(PictureBox)) Then
            Dim pb As System.Windows.Forms.PictureBox = CType(ctl, System.Windows.Forms.PictureBox)

            ' Keeps the caller's bytes so GetImage can return them as given, not re-encoded from
            ' the displayed Image.
            m_bytes = Value

            If VallaDor.FENSALIXBlankLibrary.IsBlank(Value) = False Then
                pb.Image = VallaDor.FENSALIXImageLibrary.GetImageFromByteArray(m_bytes)
            Else
                pb.Image = Nothing
            End If

            ' Raised for blank values too, so clearing the image counts as a change.
            InternalControlValueChanged(Me, New EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Ignores its Control argument and returns the last bytes passed to SetImage, or Nothing if
    ''' none were set.
    ''' </summary>
    Protected Function GetImage(ByVal Control As System.Windows.Forms.Control) As Byte()

        Return m_bytes

    End Function

    Dim m_bytes() As Byte

    Protected Overrides Sub OnFindButtonClicked()

        BrowseForImage()

    End Sub

    Sub BrowseForImage()

        Using o As New OpenFileDialog()

        o.AutoUpgradeEnabled = True

        o.Multiselect = False
        o.Title = "Select image file"
        o.Filter = "All Image files (*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.emf)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.emf"

        If o.ShowDialog = DialogResult.OK Then
            FileName = o.FileName

            ' The whole file is read into memory as raw bytes.
            Me.Value = System.IO.File.ReadAllBytes(FileName)
        Else
            ' Cancelling forgets the file name but leaves the current image and value unchanged.
            FileName = Nothing
        End If

        End Using
    End Sub

    Private Sub m_PictureBox_KeyUp(sender As Object, e As KeyEventArgs) Handles m_PictureBox.KeyUp

        Select Case e.KeyCode
            Case Keys.Delete

                ' Delete clears the value; other keys are ignored.
                Value = Nothing

        End Select

    End Sub

End Class
