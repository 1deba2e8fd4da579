''' <summary>
''' Wraps a button-equipped expression text box as a bindable control whose Text is stored in the
''' inner box, and whose button opens an expression editor. Initialise must run before use at
''' runtime: it stores the column list, expression type, data source, optional report and
''' aggregation context that the button handler later passes to the editor. The button handler also
''' narrows the filter operator and shows the editor either modally or as a child form. When the
''' editor closes with OK, ExpressionForm_Closed copies its expression back into Text, which raises
''' TextChanged through the inner box.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DefaultBindingProperty("Text")> _
Public Class FENSALIXExpressionField
    Inherits CCCbaseSystemUserControl

    ''' <summary>
    ''' Set only by Initialise, which rejects Nothing, and the source of m_DataSourceDefinition.
    ''' </summary>
    Private m_AvailableColumns As VallaDor.ICCCAvailableColumnList
    Private m_DataSourceDefinition As VallaDor.CCCDataSourceDataSet
    Private m_ReportDefinition As VallaDor.CCCReportDataSet
    Private m_DataSourceName As String
    Private m_ColumnCaption As String
    ''' <summary>
    ''' Nothing means no aggregation; passed unchanged to the editor.
    ''' </summary>
    Private m_ColumnAggregationType As VallaDor.AggregateFunction?
    Private m_blnGenerateRDL As Boolean = False

    ''' <summary>
    ''' Nothing is allowed here; the button handler turns it into the enum value 0 before calling
    ''' the editor.
    ''' </summary>
    Private m_FilterOperator As VallaDor.FilterOperator?
    Public Property FilterOperator() As VallaDor.FilterOperator?
        Get
            Return m_FilterOperator
        End Get
        Set(ByVal value As VallaDor.FilterOperator?)
            m_FilterOperator = value
        End Set
    End Property

    Private m_ExpressionType As VallaDor.ColumnType
    <System.ComponentModel.Browsable(False)> _
    Public Property ExpressionType() As VallaDor.ColumnType
        Get
            Return m_ExpressionType
        End Get
        Set(ByVal value As VallaDor.ColumnType)
            m_ExpressionType = value
        End Set
    End Property

    Private m_ExpressionDataType As System.Type
    <System.ComponentModel.Browsable(False)> _
    Public Property ExpressionDataType() As System.Type
        Get
            Return m_ExpressionDataType
        End Get
        Set(ByVal value As System.Type)
            m_ExpressionDataType = value
        End Set
    End Property

    ''' <summary>
    ''' Each shorter overload funnels into the eight-argument version, defaulting to no report, an
    ''' empty caption, no aggregation and GenerateRDL False.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, _
                                    ByVal ExpressionType As VallaDor.ColumnType, ByVal ExpressionDataType As Type, _
                                    ByVal DataSourceName As String)
        Initialise(AvailableColumns, ExpressionType, ExpressionDataType, DataSourceName, Nothing, "", Nothing, False)
    End Sub

    Public Overloads Sub Initialise(ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, _
                                    ByVal ExpressionType As VallaDor.ColumnType, ByVal ExpressionDataType As Type, _
                                    ByVal DataSourceName As String, ByVal GenerateRDL As Boolean)
        Initialise(AvailableColumns, ExpressionType, ExpressionDataType, DataSourceName, Nothing, "", Nothing, GenerateRDL)
    End Sub

    Public Overloads Sub Initialise(ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, _
                                    ByVal ExpressionType As VallaDor.ColumnType, ByVal ExpressionDataType As Type, _
                                    ByVal DataSourceName As String, ByVal Report As VallaDor.CCCReportDataSet, _
                                    ByVal ColumnCaption As String, ByVal AggType As VallaDor.AggregateFunction?)
        Initialise(AvailableColumns, ExpressionType, ExpressionDataType, DataSourceName, Report, ColumnCaption, AggType, False)
    End Sub

    Public Overloads Sub Initialise(ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, _
                                    ByVal ExpressionType As VallaDor.ColumnType, ByVal ExpressionDataType As Type, _
                                    ByVal DataSourceName As String, ByVal Report As VallaDor.CCCReportDataSet, _
                                    ByVal ColumnCaption As String, ByVal AggType As VallaDor.AggregateFunction?, ByVal GenerateRDL As Boolean)
        ' Checked first because the column list is dereferenced below to read its
        ' DataSourceDefinition.
        VallaDor.CCCCheck.CheckNotNothing(AvailableColumns, "AvailableColumns")

        m_AvailableColumns = AvailableColumns
        m_ExpressionType = ExpressionType
        m_ExpressionDataType = ExpressionDataType
        ' Read once here; the DataSourceDefinition property returns this stored value rather than
        ' asking the column list again.
        m_DataSourceDefinition = m_AvailableColumns.DataSourceDefinition
        m_DataSourceName = DataSourceName
        m_ReportDefinition = Report
        m_ColumnCaption = ColumnCaption
        m_ColumnAggregationType = AggType
        m_blnGenerateRDL = GenerateRDL
    End Sub

    ''' <summary>
    ''' Text has no field of its own: reads and writes go straight to the inner box, so data binding
    ''' on Text, the default binding property, works on what the user sees.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Overrides Property [Text]() As String
        Get
            Return txtExpression.Text
        End Get
        Set(ByVal value As String)
            txtExpression.Text = value
        End Set
    End Property

    Private Sub txtExpression_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpression.TextChanged
        ' Relays the inner box's change as this control's TextChanged, so bindings and listeners
        ' see typed edits and text set by the editor.
        Me.OnTextChanged(New EventArgs)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DataSourceDefinition() As VallaDor.CCCDataSourceDataSet
        Get
            ' The check is skipped at design time so the designer can show the control before
            ' Initialise is called.
            If Not IsDesignTime Then
                VallaDor.CCCCheck.CheckCondition(m_DataSourceDefinition IsNot Nothing, _
                    "ExpressionField control '{0}' has not been initialised.", Name)
            End If
            Return m_DataSourceDefinition
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ReportDefinition() As VallaDor.CCCReportDataSet
        Get
            If Not IsDesignTime Then
                ' At runtime this check fails unless a report was supplied to Initialise or set
                ' through this property; overloads without a report leave it Nothing.
                VallaDor.CCCCheck.CheckCondition(m_ReportDefinition IsNot Nothing, _
                "ExpressionField control '{0}' has not been initialised.", Name)
            End If
            Return m_ReportDefinition
        End Get
        Set(ByVal value As VallaDor.CCCReportDataSet)
            m_ReportDefinition = value
        End Set
    End Property

    Private Sub ExpressionForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim objExpressionEdit As FENSALIXExpressionFieldEdit
        objExpressionEdit = TryCast(sender, FENSALIXExpressionFieldEdit)
        ' Only an OK result replaces the text; any other close leaves Text unchanged.
        If objExpressionEdit.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.Text = objExpressionEdit.ExpressionText
        End If
    End Sub

    Private Sub txtExpression_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtExpression.ButtonClick
        Dim objExpressionEdit As FENSALIXExpressionFieldEdit = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXExpressionFieldEdit)(Me)

        Dim strGroupByColumns As String = Nothing

        ' Group-by expressions exist only when a report is present; otherwise Nothing is passed to
        ' the editor.
        If Not m_ReportDefinition Is Nothing Then
            strGroupByColumns = m_ReportDefinition.GetGroupByExpressions
        End If
        ' Only Like, Equals and None pass through unchanged; Nothing or any other operator is
        ' replaced by the enum value 0. After this block HasValue is true, so the .Value read
        ' below cannot fail on Nothing.
        Dim objFilterOperator As VallaDor.FilterOperator? = m_FilterOperator
        If Not objFilterOperator.HasValue Then
            objFilterOperator = CType(0, VallaDor.FilterOperator)
        Else
            If (Not (objFilterOperator.Value = VallaDor.FilterOperator.OperatorLike)) AndAlso _
               (Not (objFilterOperator.Value = VallaDor.FilterOperator.OperatorEquals)) AndAlso _
            Not (objFilterOperator.Value = VallaDor.FilterOperator.OperatorNone) Then
                objFilterOperator = CType(0, VallaDor.FilterOperator)
            End If
        End If

        objExpressionEdit.Initialise(Me.Text, m_AvailableColumns, m_ExpressionType, Nothing, m_DataSourceName, m_ReportDefinition, _
                                     m_ColumnCaption, m_ColumnAggregationType, strGroupByColumns, _
                                     objFilterOperator.Value, m_blnGenerateRDL)

        ' The result comes back through this handler in every display path, including the
        ' non-modal child form.
        AddHandler objExpressionEdit.FormClosed, AddressOf ExpressionForm_Closed
        objExpressionEdit.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        objExpressionEdit.Owner = Nothing
        ' Three paths: outside a CCCbaseForm the editor is modal; inside one, it is modal when
        ' this control sits in a GridEX and otherwise opened as a child form.
        Dim objParentForm As CCCbaseForm = TryCast(Me.FindForm(), CCCbaseForm)
        If Not objParentForm Is Nothing Then
            If Not FENSALIXFormLibrary.FindParent(Of Janus.Windows.GridEX.GridEX)(Me) Is Nothing Then
                objExpressionEdit.ShowDialog(Me.FindForm())
                ' ShowDialog returns after FormClosed has run, so the text is already copied when
                ' the editor is disposed here.
                objExpressionEdit.Dispose()
            Else
                ' Not disposed here: the form stays open after this call returns and its result
                ' arrives later via ExpressionForm_Closed.
                objParentForm.OpenChildForm(objExpressionEdit)
            End If
        Else
            objExpressionEdit.ShowDialog(Me.FindForm())
            objExpressionEdit.Dispose()
        End If

    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

   
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        ' Appearance is applied only at runtime, once, when the control is first created.
        If Not Me.IsDesignTime Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(txtExpression)
        End If
    End Sub
End Class
