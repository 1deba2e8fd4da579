''' <summary>
''' Grid column editor for columns that hold values of enum T: editing uses a drop-down list combo
''' filled from the enum, and formatted rows show each value by a friendly name. Every Initialise
''' overload ends in the (Grid, ColumnName, FilterExcluding) one, which checks that T is an enum and
''' records its type and the values to leave out of the drop-down. The available-column overloads
''' store the column first.
''' </summary>
Public Class FENSALIXGridColumnCustomEditorEnumLookup(Of T As Structure)
    Inherits FENSALIXGridColumnCustomEditor

    Private m_EnumType As Type
    Private m_FilterExcluding() As T

    Protected ReadOnly Property EnumType As Type
        Get
            Return m_EnumType
        End Get
    End Property

    Protected ReadOnly Property FilterExcluding() As T()
        Get
            Return m_FilterExcluding
        End Get
    End Property

    Public Overloads Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, ColumnName As String)
        Initialise(Grid, ColumnName, New T() {})
    End Sub

    Public Overridable Overloads Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, ColumnName As String, ParamArray FilterExcluding() As T)
        'Check that T is an Enumn
        Dim MyType As Type = GetType(T)
        ' The check runs before any field is set or the base is initialised.
        VallaDor.CCCCheck.CheckCondition(MyType.IsEnum, "Must be an Enumeration Type")

        m_EnumType = MyType

        MyBase.Initialise(Grid, ColumnName, Nothing)
        ' Assigned after the base Initialise has run. The overloads without a filter pass an empty
        ' array here.
        Me.m_FilterExcluding = FilterExcluding
    End Sub

    Public Overloads Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, AvailableColumn As VallaDor.ICCCAvailableColumn)
        VallaDor.CCCCheck.CheckNotNothing(AvailableColumn, "AvailableColumn")

        m_AvailableColumn = AvailableColumn

        Initialise(Grid, AvailableColumn, New T() {})
    End Sub

    Public Overloads Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, AvailableColumn As VallaDor.ICCCAvailableColumn, ParamArray FilterExcluding() As T)
        VallaDor.CCCCheck.CheckNotNothing(AvailableColumn, "AvailableColumn")
        m_AvailableColumn = AvailableColumn

        Initialise(Grid, AvailableColumn.ColumnName, FilterExcluding)
    End Sub

    Public Overrides Function CreateEditControl(row As System.Data.DataRow, AvailableWidth As Integer) As Windows.Forms.Control
        Dim ctl As FENSALIXMultiColumnCombo = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXMultiColumnCombo)(Me)
        ctl.Name = "cbo" & ColumnName
        ctl.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        ctl.Width = AvailableWidth
        ' The lookup is rebuilt from T for each edit control created, with the excluded values
        ' passed through.
        ctl.Lookup = GetLookupFromEnum()

        Return ctl
    End Function

    Protected Overridable Function GetLookupFromEnum() As VallaDor.FENSALIXLookup
        Return VallaDor.FENSALIXLookupFactory.GetLookupFromEnum(Of T)(True, ColumnName, m_FilterExcluding)
    End Function


    Protected Overrides Sub OnGridFormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs)
        Dim Cell As Janus.Windows.GridEX.GridEXCell = e.Row.Cells(ColumnName)

        ' Only non-blank cells get their text replaced, so blank cells keep the grid's own text.
        If (Not (Cell Is Nothing)) AndAlso (Not (VallaDor.FENSALIXBlankLibrary.IsBlank(Cell.Value))) Then
            Cell.Text = GetNiceEnumName(Cell.Value)
        End If
    End Sub

    Protected Overridable Function GetNiceEnumName(ByVal EnumValue As Object) As String
        ' Maps the stored value to its enum member name, then to a friendly name. A value with no
        ' matching member gives Nothing from Enum.GetName.
        Return VallaDor.CCCStringLibrary.ChangeNameToFriendlyName(System.[Enum].GetName(EnumType, EnumValue))
    End Function

End Class
