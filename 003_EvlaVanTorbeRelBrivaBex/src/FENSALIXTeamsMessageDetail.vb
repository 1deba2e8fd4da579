' Detail form for a Teams message row that shows its HTML body either in an editable HTML editor
' or in a read-only web browser, chosen by the edit flag. Initialise sets that flag before the row
' is loaded, since InitialiseFormForDataRowCore reads it to choose which control is visible and
' which fields accept input. Text changes in the editor mark the form as edited. ValidateForm adds
' a recipient-address check to the base rules. StoreChangesIfValid writes the editor's HTML back
' into the row before the base save runs.
Option Explicit On
Option Strict On

Public Class FENSALIXTeamsMessageDetail
    Inherits CCCbaseDetailsForm

    Private m_AllowEditTeamsMessage As Boolean = True
    Public Property AllowEditTeamsMessage As Boolean
        Get
            Return m_AllowEditTeamsMessage
        End Get
        Set(value As Boolean)
            m_AllowEditTeamsMessage = value
        End Set
    End Property


    Private blnTextChanged As Boolean = False
    Public Overloads ReadOnly Property DataRow() As VallaDor.CCC_TeamsMessageRow
        Get
            Return DirectCast(MyBase.DataRow, VallaDor.CCC_TeamsMessageRow)
        End Get
    End Property

    ''' <summary>
    ''' Call this before the row is loaded, because InitialiseFormForDataRowCore reads the flag.
    ''' </summary>
    Public Sub Initialise(AllowEditTeamsMessage As Boolean)
        Me.AllowEditTeamsMessage = AllowEditTeamsMessage
    End Sub
    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        ' The caller's value is discarded, so only the edit flag decides. With editing off, True
        ' is passed to the base.
        MakeFieldsReadOnly = Not Me.AllowEditTeamsMessage


        Dim myDataRow As VallaDor.CCC_TeamsMessageRow = DirectCast(Row, VallaDor.CCC_TeamsMessageRow)

        WebBrowser1.Visible = Not Me.AllowEditTeamsMessage
        HtmlEditBoxBody.Visible = AllowEditTeamsMessage

        ' Bare LF line breaks become CRLF, so "a" LF "b" loads as "a" CRLF "b".
        HtmlEditBoxBody.HtmlText = myDataRow.Body.Replace(vbLf, vbCrLf)

        WebBrowser1.DocumentText = myDataRow.Body.Replace(vbLf, vbCrLf)

        WebBrowser1.Document.OpenNew(True)
        WebBrowser1.Document.Write(myDataRow.Body.Replace(vbLf, vbCrLf))
        WebBrowser1.ScrollBarsEnabled = True

        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        'As this form can be used in an 'Enquiry' mode where changes are not
        'allowed, we can force all fields to be read-only here
        Dim AllFields() As FENSALIXField = FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me)
        For Each fld In AllFields
            fld.IsReadOnlyOverride = True
        Next

        ' Every field has just been given a read-only override. This re-enables only the HTML
        ' editor, and only when editing is allowed.
        MakeFieldsReadWrite()

        AddHandler HtmlEditBoxBody.HTMLTextChanged, AddressOf HtmlEditBoxBody_HTMLTextChanged


    End Sub
    Public Sub MakeFieldsReadWrite()
        HtmlEditBoxBody.Enabled = Me.m_AllowEditTeamsMessage
    End Sub
    Private Sub HtmlEditBoxBody_HTMLTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        blnTextChanged = True
        ' The Validated handler below also sets the edited state when the text-changed flag is
        ' set.
        If Me.m_AllowEditTeamsMessage Then HasUserEditedData = True

    End Sub
    Private Sub HtmlEditBoxBody_Validated(sender As Object, e As EventArgs) Handles HtmlEditBoxBody.Validated
        If Me.m_AllowEditTeamsMessage Then
            If blnTextChanged Then
                HasUserEditedData = True
            End If
        End If
    End Sub
    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        Dim L As VallaDor.FENSALIXBrokenRulesList = MyBase.ValidateForm()

        VallaDor.FENSALIXValidationLibrary.ValidateEmail(DataRow.RecipientAddress, "Recipient Address", VallaDor.EnforcementLevel.StrictEnforcement, L, False)
        Return L
    End Function


    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As VallaDor.FENSALIXBrokenRulesList
        Dim L As New VallaDor.FENSALIXBrokenRulesList()

        ' The editor's HTML is copied into the row first, so the base save stores the edited body.
        DataRow.Body = HtmlEditBoxBody.HtmlText

        L.AppendRules(MyBase.StoreChangesIfValid(IgnoreDataConflicts))

        Return L
    End Function
End Class
