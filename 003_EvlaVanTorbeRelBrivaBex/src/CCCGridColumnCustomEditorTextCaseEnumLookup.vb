Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports Janus.Windows.GridEX

Public Class CCCGridColumnCustomEditorTextCaseEnumLookup
    Inherits FENSALIXGridColumnCustomEditorEnumLookup(Of TextCase)
#Region " Private Properties "
    Private m_dstDataSource As CCCDataSourceDataSetEditable
#End Region

#Region " Properties "
    Public Property DataSourceDefinition() As CCCDataSourceDataSetEditable
        Get
            Return m_dstDataSource
        End Get
        Set(ByVal value As CCCDataSourceDataSetEditable)
            m_dstDataSource = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Cells for non-string columns, or for string columns whose CodeDataType is not System.String
    ''' (case-insensitive), are blanked in the read-only colour. These cells skip base formatting.
    ''' All other rows, including those with no definition or no matching column, get the base
    ''' dropdown formatting.
    ''' </summary>
    Protected Overrides Sub OnGridFormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)
        'This needs to set the background of the grid cell to white where the column type is not a string field (that is a dropdown).

        'Important: only do this if a DataSourceDefinition object is referenced.

        Dim GridColumnRow As CCC_DataSource_Column_OptionsRow = TryCast(CCCJanusGridExLibrary.FindDataRowForGridRow(e.Row), CCC_DataSource_Column_OptionsRow)
        If GridColumnRow IsNot Nothing AndAlso DataSourceDefinition IsNot Nothing Then
            Dim ColumnInfo As CCC_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(GridColumnRow.DataSourceColumnName)
            If ColumnInfo IsNot Nothing Then

                Dim gridFormat As New GridEXFormatStyle
                gridFormat.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell

                'We only want to set the cell to a blank drop down where the column type is NOT a string.  If it's a string field, then we MUST treat it as a dropdown.
                'This is a bit yucky but it should work - also capture the situation where the column type is a string but code type is not.
                If Not (ColumnInfo.ColumnType = VallaDor.ColumnType.DBColumn) OrElse (ColumnInfo.ColumnType = VallaDor.ColumnType.DBColumn AndAlso ColumnInfo.CodeDataType.ToLower <> "System.String".ToLower) Then
                    e.Row.Cells(Me.ColumnName).FormatStyle = gridFormat
                    e.Row.Cells(Me.ColumnName).Text = ""
                    Exit Sub
                Else
                    'It'll be a dropdown

                End If
            Else
                'Allow the format to happen.

            End If
        Else
            'Allow other formatting.
        End If
        'This column is to be treated as a dropdown.  Call the other code.
        MyBase.OnGridFormattingRow(sender, e)

    End Sub


    ''' <summary>
    ''' Any name containing "Global" gets the enum name of CCCStringLibrary.GlobalCaseSetting
    ''' appended in brackets, so the list shows what the global setting resolves to.
    ''' </summary>
    Protected Overrides Function GetNiceEnumName(ByVal EnumValue As Object) As String
        'If the GetNiceName contains "Global", then we need to update this for reporting purposes to show the value of the GlobalCaseSetting.
        Dim NiceName As String = MyBase.GetNiceEnumName(EnumValue)
        If NiceName.Contains("Global") Then
            NiceName &= String.Format(" ({0})", [Enum].GetName(EnumType, CCCStringLibrary.GlobalCaseSetting))
        End If
        Return NiceName
    End Function

    Protected Overrides Function GetLookupFromEnum() As CCCLookup
        Dim Result As CCCLookup = MyBase.GetLookupFromEnum()

        'The only change that we need to make is that we need to adjust the value of the Global case setting. 
        Dim rows() As DataRow = Result.DataTable.Select("TextCaseID=" & CByte(TextCase.UseGlobalSetting))
        ' The Description is changed only when exactly one row has the GlobalCaseSetting ID;
        ' otherwise the lookup is returned unchanged.
        If rows IsNot Nothing AndAlso rows.Length = 1 Then
            rows(0)("Description") = String.Format("{0} ({1})", rows(0)("Description"), [Enum].GetName(EnumType, CCCStringLibrary.GlobalCaseSetting))
        End If

        Return Result
    End Function

    Protected Overrides Function GetEditControlValue(ByVal ctl As System.Windows.Forms.Control, ByVal row As System.Data.DataRow, ByVal fldType As CCCFieldType) As Object
        'This is a standard data source column option.
        'The default behaviour = NoValue options = null.
        'Therefore if the result = nothing then set the result to be DBnull.Value
        Dim Result As Object = MyBase.GetEditControlValue(ctl, row, fldType)
        ' The base returns Nothing for a no-value option. DBNull is what a DataRow column stores
        ' as null.
        If Result Is Nothing Then
            Result = System.DBNull.Value
        End If
        Return Result
    End Function

End Class
