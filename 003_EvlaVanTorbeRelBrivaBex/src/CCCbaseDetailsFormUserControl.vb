Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.ToolboxItem(True), System.ComponentModel.DesignTimeVisible(True)> _
Partial Public Class CCCbaseDetailsFormUserControl
    Inherits CCCbaseUserControl
    Implements ICCCAutoTabOrder

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Transparent so the hosting container's background shows through the form.
        Me.BackColor = System.Drawing.Color.Transparent

    End Sub

#Region "Set Fields To Indicate Data Row"
    ''' <summary>
    ''' True only while CallToInitialiseFormForDataRow runs. Handlers can read it to tell
    ''' binding-driven changes from user edits.
    ''' </summary>
    Protected m_blnIsInitialisingFormForDataRow As Boolean
    Private m_blnPreviousMakeFieldsReadOnly As Boolean
    Private m_Row As FENSALIXDataRow

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property IsInitialisingFormForDataRow() As Boolean
        Get
            Return m_blnIsInitialisingFormForDataRow
        End Get
    End Property

    ''' <summary>
    ''' Public entry point. It sets the initialising flag around the overridable initialisation.
    ''' </summary>
    Public Sub CallToInitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        m_blnIsInitialisingFormForDataRow = True
        Try
            InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        Finally
            m_blnIsInitialisingFormForDataRow = False
        End Try
    End Sub

    Protected Overridable Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' Nothing, or a row of any other type, ends in a technical exception before any state
        ' beyond m_Row changes.
        m_Row = TryCast(Row, FENSALIXDataRow)
        If m_Row Is Nothing Then
            Throw New FENSALIXTechnicalException("Row is not a valid type (Should inherit from FENSALIXDataRow)")
        End If
        m_tbl = m_Row.Table
        ' A table with no dataset leaves the previously held dataset in place.
        If m_tbl.DataSet IsNot Nothing Then m_dstDataSet = m_tbl.DataSet

        'If we have a slight disparity between the actual font size and the designed font size, with the difference being caused by DPI settings,
        'then change the control font size to match the difference and adjust the container height to match the difference.
        BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(Me)

        ' The previous value starts as False. So the first call resets fields only when read-only
        ' is requested.
        If m_blnPreviousMakeFieldsReadOnly <> MakeFieldsReadOnly Then
            'Reset the FENSALIX fields to ensure the correct read-only setting is reflected by the display
            'This line is executed every time the make fields read only value has changed
            BrivaBexCCCFieldLibrary.ResetFENSALIXFields(Me)
        End If
        ' Recorded after the comparison so the next call compares against this call's setting.
        m_blnPreviousMakeFieldsReadOnly = MakeFieldsReadOnly

        'Change the datasource of this form so that it rebinds the data
        'This line of code is executed every time the row changes.
        FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, DataRow, m_dstDataSet, MakeFieldsReadOnly)

        ' Runs after binding, so overrides can rely on the row and bound values being present.
        SetupControls() 'this is your opportunity to change FENSALIX fields' properties that could not be changed earlier as the row was not known)
    End Sub

#End Region

#Region "Get all the properties of this class which are passed to the form"
    <System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property [DataRow]() As FENSALIXDataRow
        Get
            Return m_Row
        End Get
    End Property
    Private WithEvents m_dstDataSet As FENSALIXDataSet
    <System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property [DataSet]() As FENSALIXDataSet
        Get
            Return m_dstDataSet
        End Get
    End Property
    Private WithEvents m_tbl As FENSALIXDataTable
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property [DataTable]() As FENSALIXDataTable
        Get
            Return m_tbl
        End Get
    End Property
#End Region

#Region "Convenience Methods"

    Public Overridable Function GetRowType() As System.Type
        Return GetType(FENSALIXDataRow)
    End Function
    Public Overridable Sub SetupControls()
        'Do tasks outside of the normal binding tasks, that must occur once the row is known
    End Sub

    ''' <summary>
    ''' Returns Nothing on success. Any exception while committing becomes a list with one Must rule
    ''' holding the exception message.
    ''' </summary>
    Public Overridable Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList
        Dim objWarningList As FENSALIXBrokenRulesList = Nothing
        'This bit of code sets focus to the second control on the form (assuming there were more than one control on the form).
        'This is to prevent the following issue:
        '-If the focus was in one of the controls of the form when you save, then this control may not update the data source in time before the save occurs
        'This issue came about in the time sheet form and leave form.
        'It can occur if the focus is on a control such as the Save button.
        If Me.Controls.Count > 1 Then
            ' Moving focus forces the focused control to validate and push its value to the data
            ' source.
            Me.SelectNextControl(Me.Controls.Item(0), True, True, True, True)
        End If
        Try
            Me.Validate() 'Commits any UI data. For example raises rowvaliding events which may update a rule that was not bound.
            If Me.DataTable IsNot Nothing Then
                ' The check is needed because indexing BindingContext with an unbound table would
                ' create a new manager instead of committing the existing one.
                If Me.BindingContext.Contains(Me.DataTable) Then
                    Me.BindingContext(Me.DataTable).EndCurrentEdit() 'Commits the rows data to the dataset
                End If
            End If

            'Try to close the binding source to commit any unbound UI data
            For Each bdsCurrentBindingSource As BindingSource In FENSALIXBindingSourceLibrary.GetBindingSources(Me)
                ' The first failing EndEdit skips the remaining binding sources; only that
                ' exception is reported.
                bdsCurrentBindingSource.EndEdit()
            Next
        Catch ex As Exception
            objWarningList = New FENSALIXBrokenRulesList()
            objWarningList.Add(ex.Message, EnforcementLevel.StrictEnforcement)
        End Try
        Return objWarningList
    End Function

    Protected Overridable Function ValidateIsRequiredFieldOverride() As FENSALIXBrokenRulesList
        Return BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True)
    End Function
#End Region

#Region "Auto Tab Order"
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(GetType(AutoBoolean), "Auto")>
    <System.ComponentModel.Description("Specify whether or not to have the tab order auto-generated for this container.")>
    Public Property AutoTabOrder As AutoBoolean = AutoBoolean.Auto Implements ICCCAutoTabOrder.AutoTabOrder
#End Region

End Class
