Imports EvlaVan.TorbeRel.DataAccess

Public Class FENSALIX_FieldLayoutDataTable
    Inherits baseFENSALIX_FieldLayoutDataTable

    Public Shared Property CustomDataSourceFieldLayoutAreaID As Guid = New Guid("DAE0F844-9BE7-4D62-A4BF-42B6D0F79A52")

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub
    'Adding an overload so there are more arguments, forcing it to use the hidden obsolete constructor since it is needed
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' New layout rows start enabled, first in order and not fixed.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_FieldLayoutRow)
        Row.IsEnabled = True
        Row.FieldLayoutOrder = 1
        Row.IsFixed = False
    End Sub

    Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_FieldLayoutRow,
                                           ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim BaseLookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        If Column Is Me.FieldLayoutAreaIDColumn Then
            ' Assumes the lookup for this column is built on FENSALIX_FieldLayoutAreaDataTable.
            ' Any other table leaves tblArea Nothing and the column selection below throws.
            Dim tblArea As FENSALIX_FieldLayoutAreaDataTable = TryCast(BaseLookup.DataTable, FENSALIX_FieldLayoutAreaDataTable)
            'When choosing an Area the field form needs access to classification elements that FENSALIXLookup won't normally return
            BaseLookup.DataView.Columns.EnsureColumnsAreSelected(False, False, tblArea.DataSourcesColumn, tblArea.DetailedDescriptionColumn)
        End If

        Return BaseLookup
    End Function

    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_FieldLayoutRow)
        MyBase.CustomValidateRow(Row)

        ' A blank Data Source is a mandatory broken rule only for custom data source layouts.
        If Row.IsCustomDataSourceFieldLayout Then
            FENSALIXDataTableValidation.ValidateNotBlank(Row, Row.Table.DataSourceIDColumn, "Data Source (Needed for Data Source Editor Forms)", EnforcementLevel.StrictEnforcement, Row.BrokenRules, False)
        End If
    End Sub

End Class
