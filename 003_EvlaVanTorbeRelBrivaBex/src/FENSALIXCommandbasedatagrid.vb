' Provides grid commands for a data grid wrapper built on Janus GridEX: select all rows (Ctrl+A),
' copy the selection (Ctrl+C) and size all columns to fit their data. Each command derives from a
' shared base whose WinDataGrid property casts the command's owner, so each execute path checks
' that property for Nothing before using the grid. All three commands report that they should not
' be disabled in search mode. Each one narrows its visibility or enablement according to the
' grid's current state.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXFieldLibrary
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Select all the rows in the grid.
''' </summary>
Public Class FENSALIXGridSelectAllCommand
    Inherits CCCbaseWinDataGridCommand


    Private m_blnIsSelectingItemsInGrid As Boolean

    Public Sub New()
        MyBase.New()
        SetProperties("Select All", Nothing, Nothing, {Keys.Control Or Keys.A})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If WinDataGrid IsNot Nothing AndAlso WinDataGrid.DataView IsNot Nothing Then
            Me.SelectAllRowsWithPrompt()
        End If
    End Sub

    ''' <summary>
    ''' When there are many records, we warn the user that big selections take time.
    ''' </summary>
    Public Overridable Sub SelectAllRowsWithPrompt()
        ' Above 250 records the user must confirm first, so 251 records shows the prompt while
        ' exactly 250 are selected at once.
        If WinDataGrid.RecordCount > 250 Then
            If FENSALIXMessagePresentation.ShowAskQuestion("Are you sure you want to select all " & WinDataGrid.RecordCount.ToString & " records?" & vbCrLf & "NOTE: This operation may take a long time.",
                                         "Confirm Select All",
                                         WinDataGrid.FindForm(), WinDataGrid) Then
                WinDataGrid.SelectAllRows()
            End If
        Else
            WinDataGrid.SelectAllRows()

        End If

    End Sub

    ''' <summary>
    ''' Don't show this command if the rows cannot be selected.
    ''' </summary>
    Public Overrides Function GetIsVisible() As Boolean
        ' The base visibility check must pass, and the grid must allow both select-all and
        ' multi-select.
        Return MyBase.GetIsVisible AndAlso _
               WinDataGrid IsNot Nothing AndAlso _
               WinDataGrid.AllowSelectAll AndAlso WinDataGrid.AllowMultiSelect
    End Function

    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function

End Class

Public Class FENSALIXGridCopyCommand
    Inherits CCCbaseWinDataGridCommand
    Public Sub New()
        MyBase.New()
        SetProperties("Copy", Nothing, Nothing, {Keys.Control Or Keys.C})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        CopySelectedDataToClipboard()

    End Sub


    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Obtain the data in the grid based on this selection and copy it to the clipboard.
    ''' </summary>
    Protected Friend Overridable Sub CopySelectedDataToClipboard()
        If WinDataGrid IsNot Nothing Then
            ' A single cell (selected column plus selected row) is copied as its formatted value.
            ' Failing that, any selected rows are copied as a block, and otherwise the clipboard
            ' is set to an empty string.
            Dim col As DataColumn = Grid.SelectedColumn
            Dim dr As FENSALIXDataRow = Grid.SelectedRow
            Dim aryDrs As FENSALIXDataRow() = Grid.SelectedRows
            If col IsNot Nothing AndAlso dr IsNot Nothing Then
                Dim str = FormatValue(dr, col, Nothing)
                ' Len returns 0 for Nothing as well, so a null formatted value becomes an empty
                ' string before it reaches the clipboard.
                If Len(str) = 0 Then
                    str = ""
                End If
                Clipboard.SetDataObject(str)
            ElseIf aryDrs.Length > 0 Then
                ' Tab and carriage-return characters are passed as the separators for the copied
                ' block.
                Clipboard.SetDataObject(WinDataGrid.DataGrid.GetClipString(False, True, ChrW(9), ChrW(13)))
            Else
                Clipboard.SetDataObject("")
            End If
        End If
    End Sub
    Public Overrides Function GetIsEnabled() As Boolean
        If Grid IsNot Nothing Then
            ' A blanked-out selected column disables copying even when the base would enable it,
            ' and with no Grid the command is always disabled.
            If Grid.SelectedColumnIsBlankedOut Then
                Return False
            Else
                Return MyBase.GetIsEnabled()
            End If
        End If
        Return False
    End Function

End Class

Public Class FENSALIXGridSizeAllColumnsCommand
    Inherits CCCbaseWinDataGridCommand

    Public Sub New()
        MyBase.New()
        ' The empty key array gives this command no shortcut.
        SetProperties("Size All Columns To Fit Data", Nothing, Nothing, New Keys() {})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        If WinDataGrid IsNot Nothing AndAlso WinDataGrid.DataGrid IsNot Nothing Then
            WinDataGrid.DataGrid.AutoSizeColumns()
        End If
    End Sub
    Protected Overrides Function GetShouldDisableCommandInSearchMode() As Boolean
        Return False
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        ' The command is hidden when the grid's main view row is set to size columns to fit the
        ' grid, since a missing value counts as False.
        If MyBase.GetIsVisible() AndAlso
            WinDataGrid IsNot Nothing AndAlso
            WinDataGrid.DataView IsNot Nothing AndAlso
            Not WinDataGrid.DataView.GetMainDataViewRow.ShouldSizeColumnstoFitGrid.GetValueOrDefault Then
            ' Beyond those checks, the command appears only when the menu was opened over a column
            ' header.
            Return (WinDataGrid.GridAreaWhenMenuOpened = Janus.Windows.GridEX.GridArea.ColumnHeader)
        End If
        Return False
    End Function
End Class

''' <summary>
''' ExpandableObjectConverter lets a property grid expand a command to show its properties.
''' </summary>
<System.ComponentModel.TypeConverter("System.ComponentModel.ExpandableObjectConverter")> _
Public MustInherit Class CCCbaseWinDataGridCommand
    Inherits CCCbaseGridCommand
    ''' <summary>
    ''' These attributes keep the owner-derived grid out of designer serialization and out of the
    ''' property browser.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> _
    Protected ReadOnly Property WinDataGrid() As FENSALIXWinDataGrid
        Get
            ' Nothing when the owner is not a FENSALIXWinDataGrid, which is why the commands check
            ' it first.
            Return TryCast(Owner, FENSALIXWinDataGrid)
        End Get
    End Property

    Protected Sub New()
        MyBase.New()
    End Sub

End Class
