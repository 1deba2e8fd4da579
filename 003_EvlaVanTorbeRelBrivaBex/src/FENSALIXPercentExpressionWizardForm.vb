' Provides a wizard form that builds a percentage expression for a report column and stores it in
' one of three text fields of the column's data row. Initialise picks the field that Expression
' reads and writes. InitialiseFormForDataRow sets IsNew from the row state, and OnWizardInitialise
' reads IsNew, so the row must be initialised before the steps are built. The numerator,
' denominator and aggregate properties carry wizard state, and both aggregates default to SUM.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPercentExpressionWizardForm


#Region " Form Vars "

    Private m_ReportColumnExpressionFieldToUpdate As ReportColumnExpressionField

#End Region

#Region " Form Initialisation "

    Public Overrides Sub InitialiseFormForDataRow(Row As Object, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' A row in the Added state has not yet been accepted into its table, so the form treats it
        ' as new. Every other state counts as an edit.
        If CType(Me.DataRow, DataRow).RowState = DataRowState.Added Then
            Me.IsNew = True
        Else
            Me.IsNew = False
        End If

    End Sub

    ''' <summary>
    ''' Until this is called, the field holds the enum's default value, ColumnExpression.
    ''' </summary>
    Public Sub Initialise(ReportColumnExpressionFieldToUpdate As ReportColumnExpressionField)
        m_ReportColumnExpressionFieldToUpdate = ReportColumnExpressionFieldToUpdate
    End Sub

    Public ReadOnly Property ReportColumnExpressionFieldToUpdate As ReportColumnExpressionField
        Get
            Return m_ReportColumnExpressionFieldToUpdate
        End Get
    End Property


    Public Overloads ReadOnly Property ReportDefinition As FENSALIXReportDataSet
        Get

            ' Prefers the original dataset when the form holds one, and otherwise uses the form's
            ' own dataset. TryCast returns Nothing if the dataset is not a FENSALIXReportDataSet.
            If Me.DataSet IsNot Nothing AndAlso Me.DataSet.OriginalDataSet IsNot Nothing Then
                Return TryCast(Me.DataSet.OriginalDataSet, FENSALIXReportDataSet)

            Else
                Return TryCast(Me.DataSet, FENSALIXReportDataSet)
            End If

        End Get
    End Property

    Public Overloads ReadOnly Property DataRow As FENSALIX_Report_ColumnRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_Report_ColumnRow)
        End Get
    End Property

    Public ReadOnly Property IsReport As Boolean
        Get
            ' A null IsReport value reads as False.
            Return Me.ReportDefinition.ReportRow.IsReport.GetValueOrDefault()
        End Get
    End Property


    Public ReadOnly Property MainDataSource As FENSALIXDataSourceDataSet
        Get
            Return Me.ReportDefinition.GetDataSourceDefinition
        End Get
    End Property

    Public Property NumeratorColumnExpression As String = Nothing

    Public Property DenominatorColumnExpression As String = Nothing

    Public Property AggregateFunctionNumerator As AggregateFunction = AggregateFunction.SUM

    Public Property AggregateFunctionDenominator As AggregateFunction = AggregateFunction.SUM

#End Region

#Region " Wizard Steps Initialiastion "

    Public Overrides Sub OnWizardInitialise()

        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizard_PickColumnsStep)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizard_ColumnNameAndFormatStep)(Me))
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizard_PreviewExpressionStep)(Me))

        ' Only new rows get the final step, so editing an existing column shows three steps
        ' instead of four.
        If Me.IsNew Then
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizard_FinalStep)(Me))
        End If

    End Sub

#End Region

#Region " Wizard Complete "

    Public ReadOnly Property GenerateRDLCompatibleExpression As Boolean
        Get
            ' This is True for both custom aggregation fields and False only for the plain column
            ' expression.
            Return ReportColumnExpressionFieldToUpdate <> ReportColumnExpressionField.ColumnExpression
        End Get

    End Property

    Public Property Expression As String

        Set(value As String)

            Dim columnRow = Me.DataRow

            ' Any value other than the two aggregation fields, including ColumnExpression, writes
            ' to ColumnExpressionText. The getter below uses the same routing, so a value read
            ' back matches the value written.
            Select Case ReportColumnExpressionFieldToUpdate
                Case ReportColumnExpressionField.ChartCustomAggregationExpression
                    columnRow.ChartAggregationCustomExpressionText = value

                Case ReportColumnExpressionField.TotalCustomAggregationExpression
                    columnRow.ColumnTotalAggregationCustomExpressionText = value

                Case Else
                    columnRow.ColumnExpressionText = value

            End Select

        End Set

        Get

            Select Case ReportColumnExpressionFieldToUpdate
                Case ReportColumnExpressionField.ChartCustomAggregationExpression
                    Return DataRow.ChartAggregationCustomExpressionText

                Case ReportColumnExpressionField.TotalCustomAggregationExpression
                    Return DataRow.ColumnTotalAggregationCustomExpressionText

                Case Else
                    Return DataRow.ColumnExpressionText

            End Select

        End Get

    End Property

#End Region

#Region " Enums "

    Public Enum ReportColumnExpressionField
        ColumnExpression
        ChartCustomAggregationExpression
        TotalCustomAggregationExpression
    End Enum

#End Region

End Class
