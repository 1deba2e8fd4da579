' Grid column editor that lets a cell take a column name from an OLEDB source. Initialise stores
' the connection library, which CreateEditControl later asks for the column list: a non-empty list
' gives a picker combo, and otherwise a plain edit box is used. SetEditControlValue and
' GetEditControlValue check which of the two controls they were given and move the value in or out
' to match. Row formatting shows stored values as text through FormatValue.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridColumnCustomEditorOLEDBColumnPicker
    Inherits FENSALIXGridColumnCustomEditor

    Private m_OLEDBLib As CCCOLEDBConnectionLibrary = Nothing

    ''' <summary>
    ''' Initialise must have run first, because m_OLEDBLib is used here without a check. The column
    ''' list is fetched again for each edit control created.
    ''' </summary>
    Public Overrides Function CreateEditControl(ByVal row As DataRow, ByVal AvailableWidth As Integer) As Control
        Dim objCombo As CCCOLEDBColumnPickerCombo
        Dim objEditBox As Janus.Windows.GridEX.EditControls.EditBox
        Dim objColumnList() As String

        objColumnList = m_OLEDBLib.FindColumnList()

        ' Both a Nothing list and an empty list fall back to free text entry.
        If Not objColumnList Is Nothing AndAlso objColumnList.Length > 0 Then

            objCombo = New CCCOLEDBColumnPickerCombo
            objCombo.Initialise(objColumnList)
            Return objCombo

        Else

            objEditBox = New Janus.Windows.GridEX.EditControls.EditBox
            Return objEditBox

        End If

    End Function

    ''' <summary>
    ''' The library is checked for Nothing before the base initialisation runs.
    ''' </summary>
    Public Sub Initialise(ByVal DataGrid As Janus.Windows.GridEX.GridEX, ByVal strColumnName As String, ByVal OLEDBConLib As CCCOLEDBConnectionLibrary)

        FENSALIXCheck.CheckNotNothing(OLEDBConLib, "OLEDBLib")

        MyBase.Initialise(DataGrid, strColumnName, Nothing)

        m_OLEDBLib = OLEDBConLib

    End Sub

    Protected Overrides Sub OnGridFormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Dim objCell As Janus.Windows.GridEX.GridEXCell

        ' Rows whose table lacks this column are left unformatted.
        If e.Row.Table.Columns.Contains(Me.ColumnName) = True Then

            objCell = e.Row.Cells.Item(ColumnName)
            If Not objCell Is Nothing Then

                ' Values the blank library judges blank are displayed through
                ' FormatValue(Nothing), which yields an empty string.
                If FENSALIXBlankLibrary.IsBlank(objCell.Value) Then
                    objCell.Text = FormatValue(Nothing)
                Else
                    objCell.Text = FormatValue(objCell.Value)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Overridable so that derived editors can change the display text; this version turns Nothing
    ''' into "" and converts anything else with CStr.
    ''' </summary>
    Public Overridable Function FormatValue(ByVal Value As Object) As String

        Dim strValue As String

        If Value Is Nothing Then
            strValue = ""
        Else
            strValue = CStr(Value)
        End If

        FormatValue = strValue

    End Function

    Protected Overrides Sub SetEditControlValue(ByVal InitialValue As Object, ByVal ctl As Control, ByVal row As DataRow, ByVal ColumnName As String, ByVal PlaceCursorAtEnd As Boolean)

        Dim objCombo As CCCOLEDBColumnPickerCombo
        Dim objTextBox As Janus.Windows.GridEX.EditControls.EditBox

        ' An exact type comparison, so only a control of exactly the combo type takes this branch;
        ' any other control is cast to EditBox.
        If ctl.GetType Is GetType(CCCOLEDBColumnPickerCombo) Then

            objCombo = CType(ctl, CCCOLEDBColumnPickerCombo)
            objCombo.SelectedValue = InitialValue

        Else

            objTextBox = CType(ctl, Janus.Windows.GridEX.EditControls.EditBox)
            ' Both Nothing and DBNull show as an empty box.
            If InitialValue Is Nothing OrElse InitialValue Is System.DBNull.Value Then
                objTextBox.Text = ""
            Else
                objTextBox.Text = CStr(InitialValue)
            End If

        End If

    End Sub

    Protected Overrides Function GetEditControlValue(ByVal ctl As Control, ByVal row As DataRow, ByVal fldType As FENSALIXFieldType) As Object

        Dim objCombo As CCCOLEDBColumnPickerCombo
        Dim objTextBox As Janus.Windows.GridEX.EditControls.EditBox

        If ctl.GetType Is GetType(CCCOLEDBColumnPickerCombo) Then

            objCombo = CType(ctl, CCCOLEDBColumnPickerCombo)
            ' With no selection the combo returns Nothing, whereas the edit-box branch returns its
            ' text, which can be an empty string.
            If Not objCombo.SelectedItem Is Nothing Then
                Return objCombo.SelectedItem.Value
            Else
                Return Nothing
            End If

        Else

            objTextBox = CType(ctl, Janus.Windows.GridEX.EditControls.EditBox)
            Return objTextBox.Text

        End If

    End Function

End Class
