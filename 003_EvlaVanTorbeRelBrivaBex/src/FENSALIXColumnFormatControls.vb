' Edits the text format of a data-source column row, letting the user pick no format, a standard
' format from a reference list, or a typed custom format. When a row is loaded, the stored format
' decides which of the three options is checked. Each option change then reruns
' SetupFormatControls, which binds at most one input to the row's TextFieldFormat and narrows the
' standard list to the column's data type. SetupFormatControls does nothing until a DataRow is
' present, so it relies on the base class having set the row first.
Imports Janus.Windows.GridEX

<System.ComponentModel.ToolboxItem(True)> <System.ComponentModel.DesignTimeVisible(True)> _
Public Class FENSALIXColumnFormatControls
    Inherits CCCbaseDetailsFormUserControl(Of VallaDor.CCC_DataSource_ColumnRow, VallaDor.FENSALIXDataSourceDataSetEditable)


#Region "ctor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FENSALIXColumnFormatControls" /> class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Fill the Fonts Dropdown
        fpTextFont.PopulateFontList()
        fpLabelFont.PopulateFontList()

    End Sub

#End Region 'ctor

#Region "Override UserControl Methods"

    Protected Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.CCC_DataSource_ColumnRow, ByVal MakeFieldsReadOnly As Boolean)

        ' Each case option carries a byte code in its Tag, from 1 for none up to 5 for global.
        optTextColumnCaseNone.Tag = CType(1, Byte)
        optTextColumnCaseUPPER.Tag = CType(2, Byte)
        optTextColumnCaselower.Tag = CType(3, Byte)
        optTextColumnCaseMixed.Tag = CType(4, Byte)
        optTextColumnCaseGlobal.Tag = CType(5, Byte)

        '// run base class
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' Len gives 0 for Nothing, so a null or empty format selects no format. Text that matches
        ' a key in the reference formats counts as standard, and any other text counts as custom.
        If Len(DataRow.TextFieldFormat) > 0 Then
            With VallaDor.CCCMetaData.GetColumnFormats
                If .Rows.Find(DataRow.TextFieldFormat) IsNot Nothing Then
                    optTextColumnFormatStandard.Checked = True
                Else
                    optTextColumnFormatCustom.Checked = True
                End If
            End With
        Else
            optNoFormat.Checked = True
        End If


    End Sub

    Public Overrides Sub SetupControls()
        '// just run custom setup function
        SetupFormatControls()

    End Sub

#End Region 'Override UserControl Methods

#Region "Windows Control Events"

    Private Sub ColumnFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTextColumnFormatCustom.CheckedChanged, optTextColumnFormatStandard.CheckedChanged
        SetupFormatControls()
    End Sub

    Private Sub optNoFormat_CheckedChanged(sender As Object, e As System.EventArgs) Handles optNoFormat.CheckedChanged
        ' The stored format is cleared only when this option becomes checked and a value exists,
        ' so unchecking it leaves the row alone.
        If optNoFormat.Checked AndAlso Me.DataRow IsNot Nothing AndAlso Len(Me.DataRow.TextFieldFormat) > 0 Then
            Me.DataRow.TextFieldFormat = ""
        End If
        SetupFormatControls()
    End Sub

#End Region 'Windows Control Events

#Region "Other Methods"

    Public Sub SetupFormatControls()

        If Me.DataRow IsNot Nothing AndAlso Not Me.IsDisposed Then

            cboTextStandardFormats.Enabled = optTextColumnFormatStandard.Checked
            txtTextCustomFormat.Enabled = optTextColumnFormatCustom.Checked
            ' Both inputs bind to the same TextFieldFormat column, so any old binding is removed
            ' first. WinForms throws if a property is bound twice.
            txtTextCustomFormat.DataBindings.Clear()
            If cboTextStandardFormats.DataBindings("value") IsNot Nothing Then
                cboTextStandardFormats.DataBindings.Remove(cboTextStandardFormats.DataBindings("value"))
            End If

            ' The inactive input is blanked and only the enabled one is rebound. For example,
            ' choosing custom empties the combo text and binds the text box.
            If cboTextStandardFormats.Enabled Then
                txtTextCustomFormat.Text = ""
                cboTextStandardFormats.DataBindings.Add("value", FENSALIX_DataSource_ColumnDataTableBindingSource, "TextFieldFormat")
            End If

            If txtTextCustomFormat.Enabled Then
                cboTextStandardFormats.Text = ""
                txtTextCustomFormat.DataBindings.Add("text", FENSALIX_DataSource_ColumnDataTableBindingSource, "TextFieldFormat")
            End If

            ' 25.08.14 -- some date starts showing boolean date if formatted same as boolean
            Dim MyCodeDataType$ = ""
            MyCodeDataType = DataRow.CodeDataType
            If Len(MyCodeDataType) > 0 Then
                ' A type such as "System.Guid" disables the format group and all three options.
                ' Any other type enables them again.
                If MyCodeDataType.EndsWith("guid", StringComparison.OrdinalIgnoreCase) Then
                    'columns of type guid dont require any more formatting
                    ' -- to prevent issues - date showing boolean date
                    grpFormat.Enabled = False
                    optTextColumnFormatStandard.Enabled = False
                    optTextColumnFormatCustom.Enabled = False
                    optNoFormat.Enabled = False
                Else
                    grpFormat.Enabled = True
                    optTextColumnFormatStandard.Enabled = True
                    optTextColumnFormatCustom.Enabled = True
                    optNoFormat.Enabled = True
                End If

                Dim ds As VallaDor.CCC_Reference_ColumnFormatDataTable = VallaDor.CCCMetaData.GetColumnFormats()
                ' The prefix is stripped after lowercasing. For example, "System.DateTime" becomes
                ' "datetime" and shows Date formats, while "System.Int32" falls through to Number.
                Select Case MyCodeDataType.ToLower.Replace("system.", "")
                    Case "datetime", "timespan"
                        ds.DefaultView.RowFilter = "DataType='Date'"

                    Case "boolean"
                        '//20090616 added blank to fix freeze when viewing selecting boolean databox
                        ds.Rows.Add("", "Boolean", "")
                        ds.DefaultView.RowFilter = "DataType='Boolean'"

                    Case "string", ""
                        ds.DefaultView.RowFilter = "DataType='Text'"

                    Case "guid"
                        ' This matches only reference rows whose DataType is empty.
                        ds.DefaultView.RowFilter = "DataType=''"

                    Case Else
                        ds.DefaultView.RowFilter = "DataType='Number'"

                End Select

                ' The combo is rebound to the table, so it shows the filtered default view.
                cboTextStandardFormats.SetDataBinding(ds, "")
            End If
        End If
    End Sub


#End Region '"Other Methods"

End Class
