Option Strict On
<Diagnostics.DebuggerStepThrough()> _
    Public Class FENSALIX_DataView_ColumnRow
        Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_ColumnDataTable)
        Private m_col As ICCCAvailableColumn
        Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property AutoAdjustFieldWidth() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.AutoAdjustFieldWidthColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.AutoAdjustFieldWidthColumn, value)
            End Set
        End Property


        Public Property Caption() As String
            Get
                Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
            End Get
            Set(ByVal value As String)
                Call SetRowItemData(Me, Me.Table.CaptionColumn, value)
            End Set
        End Property


        Public Property ChartColumnType() As String
            Get
                Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChartColumnTypeColumn))
            End Get
            Set(ByVal value As String)
                Call SetRowItemData(Me, Me.Table.ChartColumnTypeColumn, value)
            End Set
        End Property


        Public Property ColumnSets() As String
            Get
                Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ColumnSetsColumn))
            End Get
            Set(ByVal value As String)
                Call SetRowItemData(Me, Me.Table.ColumnSetsColumn, value)
            End Set
        End Property


        Public Property ColumnTotalAggregationTypeID() As System.Nullable(Of AggregateFunction)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of AggregateFunction))(Me.GetItemData(Me.Table.ColumnTotalAggregationTypeIDColumn))
            End Get
            Set(ByVal value As System.Nullable(Of AggregateFunction))
                Call SetRowItemData(Me, Me.Table.ColumnTotalAggregationTypeIDColumn, value)
            End Set
        End Property


        Public Property ColumnWidth() As System.Nullable(Of Integer)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.ColumnWidthColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Integer))
                Call SetRowItemData(Me, Me.Table.ColumnWidthColumn, value)
            End Set
        End Property


        Public Property DataViewColumnID() As System.Nullable(Of Guid)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Me.Table.DataViewColumnIDColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Guid))
                Call SetRowItemData(Me, Me.Table.DataViewColumnIDColumn, value)
            End Set
        End Property


        Public Property DataViewColumnName() As String
            Get
                Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataViewColumnNameColumn))
            End Get
            Set(ByVal value As String)
                Call SetRowItemData(Me, Me.Table.DataViewColumnNameColumn, value)
            End Set
        End Property


        Public Property DataViewColumnOrder() As System.Nullable(Of Short)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Short))(Me.GetItemData(Me.Table.DataViewColumnOrderColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Short))
                Call SetRowItemData(Me, Me.Table.DataViewColumnOrderColumn, value)
            End Set
        End Property


        Public Property DataViewID() As System.Nullable(Of Guid)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Me.Table.DataViewIDColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Guid))
                Call SetRowItemData(Me, Me.Table.DataViewIDColumn, value)
            End Set
        End Property


        Public Property IncludeInChart() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IncludeInChartColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.IncludeInChartColumn, value)
            End Set
        End Property


        Public Property IsEditable() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEditableColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.IsEditableColumn, value)
            End Set
        End Property


        Public Property IsFixed() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.IsFixedColumn, value)
            End Set
        End Property

        Public Property IsMultiLine() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsMultiLineColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.IsMultiLineColumn, value)
            End Set
        End Property

        Public Property IsVisible() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsVisibleColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.IsVisibleColumn, value)
            End Set
        End Property


        Public Property LastModifiedDate() As System.Nullable(Of Date)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Date))
                Call SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
            End Set
        End Property

        Public Property UseIndicatorIcon() As System.Nullable(Of Boolean)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.UseIndicatorIconColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                Call SetRowItemData(Me, Me.Table.UseIndicatorIconColumn, value)
            End Set
        End Property


        Public Property ViewHeadingLevel() As System.Nullable(Of Byte)
            Get
                Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Byte))(Me.GetItemData(Me.Table.ViewHeadingLevelColumn))
            End Get
            Set(ByVal value As System.Nullable(Of Byte))
                Call SetRowItemData(Me, Me.Table.ViewHeadingLevelColumn, value)
            End Set
        End Property
        Public Property AvailableColumn() As ICCCAvailableColumn
            Get
                If Me.m_col Is Nothing Then
                    If Me.Table.DataSet IsNot Nothing Then
                        Me.m_col = Me.Table.DataSet.FindAvailableColumnInfo(Me.DataViewColumnName)
                    Else
                        Me.m_col = Me.Table.FindAvailableColumn(Me.DataViewColumnName)
                    End If
                End If
                Return Me.m_col
            End Get
            Set(ByVal value As ICCCAvailableColumn)
                Me.m_col = value
            End Set
        End Property
        <Obsolete("You should now call the overload of this method that takes an additional parameter")>
        Public Sub SetColumnAsHiddenButIncludeInSQLByDefault()
            Call Me.SetColumnAsHiddenButIncludeInSQLByDefault(False)
        End Sub
        Public Sub SetColumnAsHiddenButIncludeInSQLByDefault(ByVal DoesColumnAlreadyExist As Boolean)
            If Not DoesColumnAlreadyExist Then
                Me.ColumnWidth = 0
                Me.IsVisible = False
                Me.IncludeInChart = False
            End If
            Me.IsFixed = True
        End Sub
        Public Property IsGroupingColumn() As System.Nullable(Of Boolean)
            Get
                Return Me.ColumnTotalAggregationTypeID = AggregateFunction.GroupBy
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                If value.HasValue AndAlso value.Value Then
                    'just set to AggregateFunction.Group By, it's 0  
                    Me.ColumnTotalAggregationTypeID = AggregateFunction.GroupBy
                    Me.IsVisible = True
                ElseIf value.HasValue AndAlso Not value.Value Then
                    If Me.ColumnTotalAggregationTypeID.HasValue AndAlso Me.ColumnTotalAggregationTypeID.Value = AggregateFunction.GroupBy Then
                        Me.ColumnTotalAggregationTypeID = Nothing
                    End If
                End If
            End Set
        End Property
        Public Overridable Function GetAutoAdjustFieldWidth() As Boolean
            Dim fInfo = Me.AvailableColumn
            If Me.AutoAdjustFieldWidth.HasValue Then Return Me.AutoAdjustFieldWidth.Value
            'ok this is an autoadd column so let's use the available definition
            If Me.UseIndicatorIcon.GetValueOrDefault Then Return False
            If Me.AvailableColumn IsNot Nothing Then
                If fInfo.AutoAdjustFieldWidth.GetValueOrDefault Then
                    Return True
                End If
                Return False
            End If
            Return True
        End Function

        Public Shared Property ExtraWidthForPadding As Integer = 11

        Public Overridable Function GetFullWidthWithPadding() As Integer
            Dim width = Me.ColumnWidth.GetValueOrDefault
            Dim autoAdjust As Boolean = Me.GetAutoAdjustFieldWidth
            If Not autoAdjust Then width += FENSALIX_DataView_ColumnRow.ExtraWidthForPadding
            Return width
        End Function
    End Class
