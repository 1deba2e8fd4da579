' Opens a modal form where one system user's plain-text, RTF and HTML signatures are edited. The
' shared entry point resolves the user name, builds the form through the object factory, loads
' that user's row and then shows the form modally. Loading works on the row returned by
' CreateDataSetCopyForOriginalRow and fills the controls before the change handlers are attached.
' Saving writes the control values back into that row before the base class validates and stores
' it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXUserSignatureForm

    Public Shared Sub ShowSignatureForm(ByVal CallingForm As Form, ByVal strUserName As String)
        ' Len returns 0 for Nothing as well as for an empty string, so both fall back to the
        ' current user.
        If Len(strUserName) = 0 Then
            strUserName = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        End If
        Dim frm As FENSALIXUserSignatureForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXUserSignatureForm)(CallingForm)
        ' This must run before the form is shown, because the constructor leaves the title as "Not
        ' Initialised" and no row is bound yet.
        frm.InitialiseForUser(strUserName)
        FENSALIXFormOpener.OpenFormModal(frm, CallingForm)
    End Sub

    Public Shared Sub ShowSignatureForm(ByVal CallingForm As Form)
        ShowSignatureForm(CallingForm, "")
    End Sub

    Protected Sub New()
        InitializeComponent()
        Text = "Not Initialised"
        ' Only the tab is hidden, so the RTF control is still loaded and saved.
        pagRTFSignature.TabVisible = False
    End Sub

    Private Sub InitialiseForUser(ByVal strUserName As String)
        Dim objBaseTable As FENSALIX_SystemUserDataTable
        Dim objDataView As FENSALIXDataViewDataSet

        objBaseTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)(Me)
        objDataView = FENSALIXDataViewDataSet.CreateDataView(objBaseTable)
        objDataView.Columns.AddAllColumns(False, False)
        objDataView.Filters.SetColumnFilter(objBaseTable.UserNameColumn, strUserName, FilterOperator.OperatorEquals)
        objBaseTable.TableAdapter.Load(objBaseTable, objDataView)
        ' A user name that matches zero rows or more than one row fails this check.
        FENSALIXCheck.CheckCondition(objBaseTable.Count = 1, "Expected 1 user row, but got, " & objBaseTable.Count)

        Dim dr As FENSALIXDataRow = FENSALIXDataSet.CreateDataSetCopyForOriginalRow(objBaseTable(0), True, Nothing, Nothing)
        InitialiseFormForDataRowCore(dr, False)
    End Sub

    Private ReadOnly Property DataRow() As FENSALIX_SystemUserRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_SystemUserRow)
        End Get
    End Property

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
        Me.Text = "User Signatures [" & DataRow.UserName & "]"

        ' Controls are filled before SetEventHandlers runs, so loading the stored signatures does
        ' not set HasUserEditedData.
        LoadData()
        SetEventHandlers()
    End Sub

    Private Sub EditBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        HasUserEditedData = True
    End Sub

    Private Sub FensalixRichTextEditorControl1_RtfChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        HasUserEditedData = True
    End Sub

    Private Sub HtmlTextBox1_HTMLTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        HasUserEditedData = True
    End Sub
    Private Sub HTML_HTMLValidated(ByVal sender As Object, ByVal e As System.EventArgs)
        HasUserEditedData = True
    End Sub

    Private Sub LoadData()

        EditBox1.Text = DataRow.PlainTextSignature
        ' When the stored HTML is Nothing or empty, the HTML box keeps its designer content.
        If DataRow.HTMLSignature IsNot Nothing AndAlso DataRow.HTMLSignature.Length > 0 Then
            HtmlTextBox1.HtmlText = DataRow.HTMLSignature
        End If
        FensalixRichTextEditorControl1.Rtf = DataRow.RTFSignature

    End Sub

    Public Sub SetEventHandlers()
        AddHandler EditBox1.TextChanged, AddressOf EditBox1_TextChanged
        AddHandler FensalixRichTextEditorControl1.RtfChanged, AddressOf FensalixRichTextEditorControl1_RtfChanged
        AddHandler HtmlTextBox1.HTMLTextChanged, AddressOf HtmlTextBox1_HTMLTextChanged
        ' Validated also sets the edited flag, so leaving the HTML box marks the form edited even
        ' when nothing changed.
        AddHandler HtmlTextBox1.Validated, AddressOf HTML_HTMLValidated
    End Sub

    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        DataRow.PlainTextSignature = EditBox1.Text
        DataRow.RTFSignature = FensalixRichTextEditorControl1.Rtf
        DataRow.HTMLSignature = HtmlTextBox1.HtmlText
        ' An HTML box without content stores Nothing, which LoadData then skips on the next load.
        If HtmlTextBox1.DocumentHasContent = False Then
            DataRow.HTMLSignature = Nothing
        End If

        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function
End Class
