' A dialog that lets the user attach a display format to a "<systemvalue:...>" placeholder in
' report text. The user picks a standard format from a list filtered by the value's data type,
' types a custom format, or chooses no format. On OK, the input is validated and rewritten with
' ",Format:" plus the chosen format inserted before each ">". The dialog then raises
' OKButton_Clicked and closes, and the caller reads TextAfterBeenFormatted. Preview sends the
' rewritten text and the constructor's filters to the report's GetNotesText.
#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor

#End Region

#Region " CCCReportBuilder_SystemValueFormat "

Public Class CCCReportBuilder_SystemValueFormat

#Region " Variables "

    ''' <summary>
    ''' Data type name that picks which format list is shown; a name ending in "guid" disables all
    ''' format controls.
    ''' </summary>
    Dim m_CodeDataType As String
    Dim m_strTextToBeFormatted As String
    ''' <summary>
    ''' Equals the input text when no format is chosen or when formatting fails.
    ''' </summary>
    Dim m_strTextAfterBeenFormatted As String
    ''' <summary>
    ''' Set by GetStringFormat; it is Nothing when neither the standard nor the custom option is
    ''' checked.
    ''' </summary>
    Dim m_strFormat As String
    ''' <summary>
    ''' These four filters are used only when building preview text through GetNotesText.
    ''' </summary>
    Dim m_strReportFilter As String
    Dim m_strUserFilter As String
    Dim m_strUserCriteria As String
    Dim m_strUserLinkedFilterText As String
    Dim m_Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised only after validation and formatting both succeed, just before the form closes.
    ''' </summary>
    Public Event OKButton_Clicked()

#End Region

#Region " Read-only Properties "

    Public ReadOnly Property TextAfterBeenFormatted() As String
        Get
            Return m_strTextAfterBeenFormatted
        End Get
    End Property

#End Region

#Region " Constructors "

    Sub New(ByVal strCodeDataType As String, ByVal strText As String, ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        CCCCheck.CheckNotNothing(Report, "Report")

        Me.m_CodeDataType = strCodeDataType
        Me.m_strTextToBeFormatted = strText
        ' Without filters, previews call GetNotesText with every filter argument Nothing.
        Me.m_strReportFilter = Nothing
        Me.m_strUserFilter = Nothing
        Me.m_strUserCriteria = Nothing
        m_Report = Report

    End Sub

    Sub New(ByVal strCodeDataType As String, ByVal strText As String, _
    ByVal strReportFilter As String, ByVal strUserFilter As String, ByVal strUserCriteria As String, ByVal strUserLinkedFilterText As String, ByVal Report As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        CCCCheck.CheckNotNothing(Report, "Report")

        Me.m_CodeDataType = strCodeDataType
        Me.m_strTextToBeFormatted = strText
        Me.m_strReportFilter = strReportFilter
        Me.m_strUserFilter = strUserFilter
        Me.m_strUserCriteria = strUserCriteria
        Me.m_strUserLinkedFilterText = strUserLinkedFilterText
        m_Report = Report

    End Sub

#End Region

#Region " Private ReadOnly Properties "

#End Region

#Region " Internal Subs / Methods "

#End Region

#Region " Protected Subs / Methods "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        Me.txtText.Text = Me.m_strTextToBeFormatted

        ' strText must not be Nothing, because Trim is called on it. Leading spaces and letter
        ' case are ignored, so "  <SystemValue:x>" enables Preview.
        If Me.m_strTextToBeFormatted.Trim.StartsWith("<systemvalue:", StringComparison.OrdinalIgnoreCase) Then
            Me.btnPreview.Enabled = True
        Else
            Me.btnPreview.Enabled = False
            Me.txtPreview.Text = String.Empty
        End If

    End Sub

#End Region

#Region " Private Subs / Methods "

    ''' <summary>
    ''' Both format options share this handler, so the controls are set up again whenever either one
    ''' changes.
    ''' </summary>
    Private Sub ColumnFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTextColumnFormatStandard.CheckedChanged, optTextColumnFormatCustom.CheckedChanged

        Me.SetupFormatControls()

    End Sub

    Private Sub SetupFormatControls()

        Dim strCodeDataType As String
        Dim colColumnFormats As CCC_Reference_ColumnFormatDataTable

        'if the report builder has been disposed, the following code will throw ObjectDisposedException
        If Me.IsDisposed Then

            Exit Sub

        End If

        Me.cboTextStandardFormats.Enabled = Me.optTextColumnFormatStandard.Checked
        Me.txtTextCustomFormat.Enabled = Me.optTextColumnFormatCustom.Checked

        ' Earlier bindings are removed first, so none of them still drive the controls whose text
        ' is cleared below.
        Me.txtTextCustomFormat.DataBindings.Clear()

        If Not Me.cboTextStandardFormats.DataBindings("value") Is Nothing Then

            Me.cboTextStandardFormats.DataBindings.Remove(Me.cboTextStandardFormats.DataBindings("value"))

        End If

        ' The text of the inactive entry is cleared, so only the selected option shows a value.
        If Me.cboTextStandardFormats.Enabled Then

            Me.txtTextCustomFormat.Text = ""

        End If

        If Me.txtTextCustomFormat.Enabled Then

            Me.cboTextStandardFormats.Text = ""

        End If

        strCodeDataType = ""
        strCodeDataType = Me.m_CodeDataType

        ' An empty data type skips enabling the controls and loading the list altogether.
        If Len(strCodeDataType) > 0 Then

            ' For example, "System.Guid" ends with "guid", so the whole format group is disabled.
            If strCodeDataType.EndsWith("guid", StringComparison.OrdinalIgnoreCase) Then

                Me.grpFormat.Enabled = False
                Me.optTextColumnFormatStandard.Enabled = False
                Me.optTextColumnFormatCustom.Enabled = False
                Me.optNoFormat.Enabled = False

            Else

                Me.grpFormat.Enabled = True
                Me.optTextColumnFormatStandard.Enabled = True
                Me.optTextColumnFormatCustom.Enabled = True
                Me.optNoFormat.Enabled = True

            End If

            colColumnFormats = CCCMetaData.GetColumnFormats

            ' The "system." prefix is removed before matching. "System.String" becomes "string"
            ' and uses the Text formats, "System.Int32" falls to Number, and "System." alone
            ' becomes "" and is treated as text.
            Select Case strCodeDataType.ToLower.Replace("system.", "")

                Case "datetime", "timespan"

                    colColumnFormats.DefaultView.RowFilter = "DataType='Date'"

                Case "boolean"

                    ' A row is added to the table returned here so the Boolean filter has an entry
                    ' to show.
                    colColumnFormats.Rows.Add("", "Boolean", "")

                    colColumnFormats.DefaultView.RowFilter = "DataType='Boolean'"

                Case "string", ""

                    colColumnFormats.DefaultView.RowFilter = "DataType='Text'"

                Case "guid"

                    colColumnFormats.DefaultView.RowFilter = "DataType=''"

                Case Else

                    colColumnFormats.DefaultView.RowFilter = "DataType='Number'"
            End Select

            ' The combo is bound to the table, whose DefaultView carries the row filter set above.
            cboTextStandardFormats.SetDataBinding(colColumnFormats, "")

        End If

    End Sub

    ''' <summary>
    ''' If formatting throws, PerformStringFormat returns False and the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If IsAllInputValid(btnOK) Then

            If PerformStringFormat(False) Then

                RaiseEvent OKButton_Clicked()

                Close()

            End If

        End If

    End Sub

    Private Sub GetStringFormat()

        If Me.optTextColumnFormatStandard.Checked Then

            ' Validation runs first, so Value is not blank when the standard option is checked.
            Me.m_strFormat = Me.cboTextStandardFormats.Value.ToString()

        Else

            If Me.optTextColumnFormatCustom.Checked Then

                Me.m_strFormat = Me.txtTextCustomFormat.Text

            Else

                Me.m_strFormat = Nothing

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True on success. If anything throws, it shows an invalid-format message, restores
    ''' the unformatted text and returns False through the default assigned at the start.
    ''' </summary>
    Private Function PerformStringFormat(ByVal IsPreview As Boolean) As Boolean

        PerformStringFormat = False

        Try

            GetStringFormat()

            If CCCBlankLibrary.IsBlank(Me.m_strFormat) Then

                Me.m_strTextAfterBeenFormatted = Me.m_strTextToBeFormatted

            Else

                ' For example, "<systemvalue:today>" with format "dd/MM/yyyy" becomes
                ' "<systemvalue:today,Format:dd/MM/yyyy>". Every ">" in the text gets the suffix.
                Me.m_strTextAfterBeenFormatted = Me.m_strTextToBeFormatted.Replace(">", ",Format:" + Me.m_strFormat + ">")

            End If

            If IsPreview Then

                ' Errors raised while building the preview are also reported as an invalid format.
                Me.txtPreview.Text = Me.m_Report.GetNotesText(Me.m_strTextAfterBeenFormatted, Me.m_strReportFilter, Me.m_strUserFilter, Me.m_strUserCriteria, Me.m_strUserLinkedFilterText)

            End If

            Return True

        Catch

            CCCMessagePresentation.ShowMessage("The custom format is invalid!", "Invalid Format", Me, btnOK)

            Me.m_strTextAfterBeenFormatted = Me.m_strTextToBeFormatted

        End Try

    End Function

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click

        If IsAllInputValid(btnPreview) Then

            If Me.m_strTextToBeFormatted.Trim.StartsWith("<systemvalue:", StringComparison.OrdinalIgnoreCase) Then

                ' These three values cannot be previewed. The match is against the whole untrimmed
                ' text, while the check above trims first.
                If Me.m_strTextToBeFormatted.Equals("<systemvalue:documentprintedby>", StringComparison.OrdinalIgnoreCase) OrElse _
                Me.m_strTextToBeFormatted.Equals("<systemvalue:documentprinteddate>", StringComparison.OrdinalIgnoreCase) OrElse _
                Me.m_strTextToBeFormatted.Equals("<systemvalue:documentprinteddateandtime>", StringComparison.OrdinalIgnoreCase) Then

                    Me.txtPreview.Text = "Cannot generate preview text for document printed information"

                    Exit Sub

                End If

                ' The result is ignored because any failure has already been shown to the user.
                PerformStringFormat(True)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Collects every broken rule and shows them all at once next to the pressed button. The
    ''' no-format option always passes.
    ''' </summary>
    Private Function IsAllInputValid(ByVal btnButton As Janus.Windows.EditControls.UIButton) As Boolean

        Dim brlBrokenRules As CCCBrokenRulesList

        IsAllInputValid = True

        brlBrokenRules = New CCCBrokenRulesList

        If Me.optTextColumnFormatStandard.Checked AndAlso CCCBlankLibrary.IsBlank(Me.cboTextStandardFormats.Value) Then

            brlBrokenRules.Add("Please select a format from the standard format dropdown list!")

        End If

        If Me.optTextColumnFormatCustom.Checked AndAlso CCCBlankLibrary.IsBlank(Me.txtTextCustomFormat.Text) Then

            brlBrokenRules.Add("Please enter a custom format!")

        End If

        If brlBrokenRules.Count = 0 Then

            Return True

        Else

            CCCMessagePresentation.ShowValidationMessage(brlBrokenRules, Me, btnButton)

            Return False

        End If

    End Function

#End Region

End Class
#End Region
