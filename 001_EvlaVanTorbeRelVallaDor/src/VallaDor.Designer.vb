Option Strict Off
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class FENSALIX_DataValidationRuleDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

    Public Sub DeleteRule(ByVal DataValidationRuleID As Guid, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
        Dim Cmd As FENSALIXDataCommandParameters
        Cmd = New FENSALIXDataCommandParameters("", CommandType.Text, "_FENSALIX_DataValidationRule", UserProps)
        Cmd.CommandText = "DECLARE @DataViewID UNIQUEIDENTIFIER; SELECT @DataViewID= DataViewID FROM _FENSALIX_DataValidationRule WHERE DataValidationRuleID=@DataValidationRuleID; DELETE FROM _FENSALIX_DataValidationRule WHERE DataValidationRuleID=@DataValidationRuleID; EXEC dbo._FENSALIX_DataViewDefinitionDelete @DataViewID, 1 ; "
        Cmd.AddParameter("@DataValidationRuleID", DataValidationRuleID)
        DataCommandLibrary.CommandExecute(Cmd)
    End Sub

    Public Sub DeleteRulesChildData(ByVal DataValidationRuleID As Guid)
        'Marks the Child DataView as deleted so it no longer shows with data views but allows us to still 
        'reference that view for the criteria information so we don't get errors on import.

        Dim Cmd As FENSALIXDataCommandParameters
        Cmd = New FENSALIXDataCommandParameters("", CommandType.Text, "_FENSALIX_DataValidationRule", UserProps)
        Cmd.CommandText = "DECLARE @DataViewID UNIQUEIDENTIFIER; SELECT @DataViewID= DataViewID FROM _FENSALIX_DataValidationRule WHERE DataValidationRuleID=@DataValidationRuleID; UPDATE _FENSALIX_DataValidationRule SET [DataViewID]=NULL WHERE DataValidationRuleID=@DataValidationRuleID; EXEC dbo._FENSALIX_DataViewDefinitionDelete @DataViewID, 1 ; "
        Cmd.AddParameter("@DataValidationRuleID", DataValidationRuleID)
        DataCommandLibrary.CommandExecute(Cmd)
    End Sub

    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, Cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
        MyBase.Load(data, dataView, Cmd, StartRowIndex, MaximumNumberOfRows)

        For Each Row As FENSALIXDataRow In data.Select()
            Dim ValidationRuleRow As FENSALIX_DataValidationRuleRow = TryCast(Row, FENSALIX_DataValidationRuleRow)

            If ValidationRuleRow IsNot Nothing Then
                If Len(ValidationRuleRow.DataSourceCaption) = 0 Then
                    Dim DataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(ValidationRuleRow.DataSourceID.GetValueOrDefault, UserProps, Nothing)
                    If DataSource IsNot Nothing Then
                        ValidationRuleRow.DataSourceCaption = DataSource.DataSourceRow.Caption
                    End If
                End If
            End If
        Next
    End Sub


End Class

Public Class FENSALIX_DataView_ColumnDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

End Class

Public Class FENSALIX_DataView_ConditionalFormattingExpressionDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter
End Class

Public Class FENSALIX_DataView_CriteriaExpressionDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter
End Class

Public Class FENSALIX_DataView_CriteriaLinkDataTable
    Inherits baseFENSALIX_DataView_CriteriaLinkDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Shadows ReadOnly Property DataSet() As FENSALIXDataViewDataSet
        Get
            Return TryCast(MyBase.DataSet, FENSALIXDataViewDataSet)
        End Get
    End Property

    Public ReadOnly Property DataViewTable() As FENSALIX_DataViewDataTable
        Get
            Dim DT As FENSALIX_DataViewDataTable = Nothing

            If MyBase.DataSet IsNot Nothing Then
                If MyBase.DataSet.Tables.Contains("FENSALIX_DataView") Then
                    DT = TryCast(MyBase.DataSet.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
                End If
            End If

            Return DT
        End Get
    End Property

    Public Overloads Function NewRow(ByVal rowToCopyFrom As FENSALIX_DataView_CriteriaLinkRow, ByVal GenerateNewPKValues As Boolean) As FENSALIX_DataView_CriteriaLinkRow
        FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")
        Dim copiedRow As FENSALIX_DataView_CriteriaLinkRow = DirectCast(NewRowWithoutDefaults(), FENSALIX_DataView_CriteriaLinkRow)

        For Each column As FENSALIXDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
            Dim ThisColumn As FENSALIXDataColumn = FindColumn(column.ColumnName, True)

            If ThisColumn IsNot Nothing Then
                copiedRow(ThisColumn) = rowToCopyFrom(column)
            End If
        Next

        With copiedRow
            If GenerateNewPKValues Then
                .DataViewCriteriaLinkID = Guid.NewGuid
            Else
                .DataViewCriteriaLinkID = rowToCopyFrom.DataViewCriteriaLinkID
            End If
        End With

        If DataViewTable IsNot Nothing Then
            copiedRow.DataViewID = DataViewTable.GetDataViewIDForChildRow(copiedRow.DataViewID)
        End If

        Return copiedRow
    End Function

    Public Overloads Function AddRow(ByVal CriteriaRow As FENSALIX_DataView_CriteriaExpressionRow, ByVal LinkedDataSourceColumnName As String, ByVal LinkedToDataViewCriteria As String) As FENSALIX_DataView_CriteriaLinkRow
        Dim NewRow As FENSALIX_DataView_CriteriaLinkRow

        NewRow = Me.NewRow
        NewRow.DataViewCriteriaExpressionID = CriteriaRow.DataViewCriteriaExpressionID
        NewRow.DataViewID = CriteriaRow.DataViewID
        NewRow.LinkedDataSourceColumnName = LinkedDataSourceColumnName
        NewRow.LinkedToDataViewCriteria = LinkedToDataViewCriteria

        Me.AddRow(NewRow)

        Return NewRow
    End Function

    Public Sub ImportCriterialinkRows(ByVal rows As IEnumerable(Of FENSALIX_DataView_CriteriaLinkRow), ByVal GenerateNewPKValues As Boolean, ByVal DataViewID As Guid?)
        MyBase.BeginLoadData()

        If rows IsNot Nothing Then
            For Each link As FENSALIX_DataView_CriteriaLinkRow In rows
                Dim importedRow As FENSALIX_DataView_CriteriaLinkRow = Me.NewRow(link, GenerateNewPKValues)
                If DataViewID.HasValue Then
                    importedRow.DataViewID = CType(DataViewID, Guid?)
                End If
                Me.AddRow(importedRow)
            Next
        End If

        MyBase.EndLoadData()
    End Sub

    Public Function SelectOrdered(ByVal DataViewRow As FENSALIX_DataViewRow) As IEnumerable(Of FENSALIX_DataView_CriteriaLinkRow)
        FENSALIXCheck.CheckNotNothing(DataViewRow, "DataViewRow")
        Return Me.SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault)
    End Function

    Public Function SelectOrdered(ByVal DataViewID As Guid) As IEnumerable(Of FENSALIX_DataView_CriteriaLinkRow)
        Return Me.Where(Function(Expression) Expression.DataViewID = DataViewID)
    End Function

    Public Function GetLinksForCriteriaExpression(ByVal DataViewCriteriaExpressionID As System.Guid) As IEnumerable(Of FENSALIX_DataView_CriteriaLinkRow)
        Return Me.Where(Function(Expression) Expression.DataViewCriteriaExpressionID.GetValueOrDefault = DataViewCriteriaExpressionID)
    End Function

    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub

    Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
        Dim BrokenRules As FENSALIXBrokenRulesList

        Return BrokenRules

    End Function
End Class
