' Opens application forms in one of three ways: as maximised MDI children of MainForm, wrapped in
' an FENSALIXEmptyParentForm container tab, or as cascading children of a calling CCCbaseForm.
' Each shared method forwards to an overridable Core method on the object returned by GetInstance.
' Every open path first runs the permission check. The MDI path then looks for a form with the
' same Text and Name and, if one is found, activates it instead of opening a duplicate. Details
' forms are opened by building a one-row table that holds only the primary key value. That row is
' passed through the data entry path, which attaches a dummy grid navigator and hands the form to
' the parent form.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXFormOpener
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXFormOpener)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region "Open Form Methods"

    Public Shared Sub OpenFormMDI(FormToOpen As Form, ForceOpenEvenIsAlreadyOpen As Boolean)
        GetInstance.OpenFormMDICore(FormToOpen, ForceOpenEvenIsAlreadyOpen)
    End Sub
    Public Shared Sub OpenFormMDI(FormToOpen As Form)
        OpenFormMDI(FormToOpen, False)
    End Sub

    ''' <summary>
    ''' Friend only, so code outside the assembly reaches the check only through the open methods.
    ''' </summary>
    Friend Shared Sub ThrowExceptionIfFormShouldNotBeOpened(FormToOpen As Form)
        GetInstance.ThrowExceptionIfFormShouldNotBeOpenedCore(FormToOpen)
    End Sub

    ''' <summary>
    ''' Compares Form to every other Open Form and returns another Form if found
    ''' </summary>
    Public Shared Function FindAnotherFormAlreadyOpen(FormToOpen As System.Windows.Forms.Form) As Form
        Return GetInstance.FindFormByCaptionCore(FormToOpen)
    End Function

    Public Shared Sub OpenFormModal(FormToOpen As Form)
        GetInstance.OpenFormModalCore(FormToOpen, Nothing)
    End Sub
    Public Shared Sub OpenFormModal(FormToOpen As Form, CallingForm As Form)
        GetInstance.OpenFormModalCore(FormToOpen, CallingForm)
    End Sub

    Public Shared Function OpenDataEntryForm(DataEntryForm As ICCCDataEntryForm, SelectedDataRow As FENSALIXDataRow, ParentForm As CCCbaseForm) As Boolean
        Return GetInstance.OpenDataEntryFormCore(DataEntryForm, SelectedDataRow, ParentForm)
    End Function

    Public Shared Function OpenDetailsForm(DetailsForm As CCCbaseDetailsForm, IDValue As Object, ParentForm As CCCbaseForm) As Boolean
        Return GetInstance.OpenDetailsFormCore(DetailsForm, IDValue, ParentForm)
    End Function


#End Region

#Region "Open Child Form Methods"

    ''' <summary>
    ''' Wraps the Form in a Panel and opens it in the MainForm
    ''' </summary>
    Public Shared Sub OpenContainedChildForm(ChildForm As Form)
        OpenContainedChildForm(ChildForm, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps the Form in a Panel and opens it in the MainForm
    ''' </summary>
    Public Shared Sub OpenContainedChildForm(ChildForm As Form, TabCaptionOverride As String)
        ' A new container is built on every call, even when an equal one is already open.
        Dim frmMDIChild As New FENSALIXEmptyParentForm()

        ' Len of Nothing is 0, so both a Nothing and an empty override fall back to the child
        ' form's own Text.
        If Len(TabCaptionOverride) > 0 Then
            frmMDIChild.Text = FENSALIXStringLibrary.TruncateText(50, TabCaptionOverride, True)
        Else
            frmMDIChild.Text = FENSALIXStringLibrary.TruncateText(50, ChildForm.Text, True)
        End If

        OpenFormMDI(frmMDIChild)
        ' Visible shows what OpenFormMDI did: it calls Show on the new container only when no open
        ' form has the same caption and name.
        If frmMDIChild.Visible Then
            frmMDIChild.OpenChildForm(ChildForm)
        Else
            ' A container of that caption is already open and was activated instead. It holds its
            ' own child and takes no second one, so neither the new container nor this child is shown.
            frmMDIChild.Dispose()
            ChildForm.Dispose()
        End If
    End Sub

#End Region

#Region "ProtectedCore methods - to allow overriding in specific systems"

    ''' <summary>
    ''' Runs the permission check before the wait cursor is set, so a refused form leaves the cursor
    ''' unchanged. The duplicate check and the permission check call back through the shared
    ''' wrappers, so they run on the GetInstance object rather than necessarily on Me.
    ''' </summary>
    Protected Friend Overridable Sub OpenFormMDICore(FormToOpen As Form, ForceOpenEvenIsAlreadyOpen As Boolean)
        'Check if it is permitted for other things to be open when opening an MDI Form
        ThrowExceptionIfFormShouldNotBeOpened(FormToOpen)

        Cursor.Current = Cursors.WaitCursor
        Try
            'Check if already Open. If so don't open it again - just make it active
            Dim frmOpen As Form = FindAnotherFormAlreadyOpen(FormToOpen)
            ' With ForceOpenEvenIsAlreadyOpen True, a matching open form is ignored and a second
            ' copy is shown.
            If Not frmOpen Is Nothing And Not ForceOpenEvenIsAlreadyOpen Then
                frmOpen.Activate()
            Else
                'Open all forms as Maximised
                BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(FormToOpen)
                ' A zero Size for MaximumSize and MinimumSize removes the limits, so the following
                ' Size assignment is not clamped.
                FormToOpen.MaximumSize = New Drawing.Size(0, 0)
                FormToOpen.MinimumSize = New Drawing.Size(0, 0)
                ' Before MainForm exists, the form is shown as a top-level window at its own size.
                If Not MainForm Is Nothing Then
                    FormToOpen.Size = New Drawing.Size(MainForm.Size.Width, MainForm.Size.Height)         'Added 28/June/2010 To resolve Exception suffered by 2 Clients
                    FormToOpen.MdiParent = MainForm
                End If
                FormToOpen.Show()
                FormToOpen.Activate()
                FormToOpen.Refresh()
                ' Location is set after Show, so the position is applied once the form is on
                ' screen and parented.
                FormToOpen.Location = New System.Drawing.Point(0, 0)
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the display by caller. With no caller and no MainForm, the form is shown on its own.
    ''' With no caller, or with MainForm as caller, it opens in a container tab. A caller whose type
    ''' derives from CCCbaseForm opens it as its own child. Any other caller, including an instance
    ''' of exactly CCCbaseForm (IsSubclassOf is False for the type itself), becomes the owner in
    ''' Show.
    ''' </summary>
    Protected Friend Overridable Sub OpenFormModalCore(FormToOpen As Form, CallingForm As Form)
        FENSALIXCheck.CheckNotNothing(FormToOpen, "frmFormToOpen")

        ThrowExceptionIfFormShouldNotBeOpened(FormToOpen)
        Cursor.Current = Cursors.WaitCursor
        Try
            'If forms are being opened before a Login form, the MainForm would still be nothing and should
            'just open the form modally as opposed to an MDI child
            If CallingForm Is Nothing AndAlso MainForm Is Nothing Then
                BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(FormToOpen)
                FormToOpen.Show()
            ElseIf CallingForm Is Nothing OrElse ReferenceEquals(CallingForm, MainForm) Then
                ' Only details forms supply a tab caption override; for other forms it stays
                ' Nothing and the container takes the form's Text.
                Dim DetailsForm = TryCast(FormToOpen, CCCbaseDetailsForm)
                Dim TabCaptionOverrideWhenOpeningModallyFromDataEntry As String
                If DetailsForm Is Nothing Then
                    TabCaptionOverrideWhenOpeningModallyFromDataEntry = Nothing
                Else
                    TabCaptionOverrideWhenOpeningModallyFromDataEntry = DetailsForm.GetTabCaptionWhenOpenModallyWithNoParentListForm
                End If

                'We are not calling from a form so open it as an MDI child in it's own container
                FENSALIXFormOpener.OpenContainedChildForm(FormToOpen, TabCaptionOverrideWhenOpeningModallyFromDataEntry)
            ElseIf CallingForm.GetType.IsSubclassOf(GetType(CCCbaseForm)) = True Then
                ' Open Cascading (including Data Entry Forms)
                CType(CallingForm, CCCbaseForm).OpenChildForm(FormToOpen)
            Else
                BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(FormToOpen)
                FormToOpen.Show(CallingForm)
            End If
            FormToOpen.Refresh()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The navigator is built from the single selected row and asked for the row to edit. When it
    ''' returns Nothing, the form is neither initialised nor opened and False is returned.
    ''' ParentForm must not be Nothing on the success path, because its OpenChildForm is called.
    ''' </summary>
    Protected Friend Overridable Function OpenDataEntryFormCore(DataEntryForm As ICCCDataEntryForm, SelectedDataRow As FENSALIXDataRow, ParentForm As CCCbaseForm) As Boolean
        Dim GridNavigator As New FENSALIXDummyDataGridNavigator()
        GridNavigator.Initialise(SelectedDataRow, True)

        Dim FormMode As FormDataMode = FormDataMode.EditRecord
        Dim RowForMode = GridNavigator.GetEditableRow(FormMode, DataEntryForm)

        If Not RowForMode Is Nothing Then
            'Initialise the form
            DataEntryForm.SetGridNavigator(FormMode, GridNavigator)
            Dim [ReadOnly] As Boolean = (FormMode = FormDataMode.ReadOnlyRecord)
            DataEntryForm.InitialiseFormForDataRow(RowForMode, [ReadOnly])

            Dim FormToOpen As Form = CType(DataEntryForm, Form)
            ParentForm.OpenChildForm(FormToOpen)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a throwaway table of the form's row type that holds one row with only the primary key
    ''' set. That row is passed to OpenDataEntryFormCore, so the details form opens through the same
    ''' path as a grid selection.
    ''' </summary>
    Protected Friend Overridable Function OpenDetailsFormCore(DetailsForm As CCCbaseDetailsForm, IDValue As Object, ParentForm As CCCbaseForm) As Boolean
        ' Every "Row" in the type name becomes "DataTable", e.g. "CustomerRow" gives
        ' "CustomerDataTable". The non-generic FENSALIXDataRow gives "FENSALIXDataDataTable",
        ' which is rejected below.
        Dim TableName As String = DetailsForm.GetRowType.Name.Replace("Row", "DataTable")
        If TableName = "FENSALIXDataDataTable" Then
            Throw New FENSALIXTechnicalException("The Details form '" & DetailsForm.GetType.Name & "' is not of type CCCbaseDetailsForm(Of R, DS), it is not supported using OpenDetailsFormCore.")
        End If

        Dim DataSet As String = DetailsForm.GetDataSetType.Name
        Dim Table As FENSALIXDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTable)(TableName, AssemblyType.DSXSD, DetailsForm)
        Dim DataRow As FENSALIXDataRow = Table.NewRowWithDefaults

        ' Throws for composite keys and for tables with no key, because only one column can take
        ' IDValue.
        If Table.PrimaryKey.Length <> 1 Then
            Throw New FENSALIXTechnicalException("The Data Source '" & TableName & "' doesn't have a single Primary Key, which is what is required for the OpenDetailsForm method.")
        End If

        If FENSALIXBlankLibrary.IsBlank(IDValue) Then
            Throw New FENSALIXTechnicalException("The Primary Key Value to find the Row for the Details form was blank.")
        End If

        DataRow.Item(Table.PrimaryKey(0)) = IDValue
        Table.Rows.Add(DataRow)
        ' AcceptChanges marks the added row as Unchanged, so it is handled as an existing record
        ' rather than a pending insert.
        Table.AcceptChanges()

        Return OpenDataEntryFormCore(DetailsForm, DataRow, ParentForm)
    End Function

    ''' <summary>
    ''' Searches in order: Application.OpenForms, then MainForm's MDI children, then its floating
    ''' forms. The last two are searched only when MainForm is a CCCbaseMainForm. The first match
    ''' wins, and Nothing means no form matched.
    ''' </summary>
    Protected Friend Overridable Function FindFormByCaptionCore(FormToOpen As System.Windows.Forms.Form) As Form
        For Each frm As Form In Application.OpenForms
            If IsSameForm(frm, FormToOpen) Then
                Return frm
            End If
        Next

        Dim mainWinUIForm = TryCast(MainForm, CCCbaseMainForm)

        If Not mainWinUIForm Is Nothing Then

            For Each frm As Form In MainForm.MdiChildren
                If IsSameForm(frm, FormToOpen) Then
                    Return frm
                End If
            Next frm

            For Each frm As Form In mainWinUIForm.FloatingForms
                ' Floating form entries can be Nothing or already disposed, and reading Text from
                ' a disposed form is avoided by skipping those entries.
                If frm IsNot Nothing AndAlso Not frm.IsDisposed AndAlso IsSameForm(frm, FormToOpen) Then
                    Return frm
                End If
            Next
        End If

        Return Nothing
    End Function

    Private Function IsSameForm(Form1 As Form, Form2 As Form) As Boolean
        ' Both Text and Name must match, ignoring case, so "Customers"/"frmCustomer" matches
        ' "CUSTOMERS"/"FRMCUSTOMER", but two forms of the same Name with different captions count
        ' as different.
        Return (String.Equals(Form1.Text, Form2.Text, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(Form1.Name, Form2.Name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' CCCbaseForm instances apply their own rule. For any other form, the "Open" permission for a
    ''' Screen object named by the form's Name is checked for the current user, and a
    ''' FENSALIXPermissionException is thrown when it is refused.
    ''' </summary>
    Protected Friend Overridable Sub ThrowExceptionIfFormShouldNotBeOpenedCore(FormToOpen As Form)
        Dim FormToOpenWinUI As CCCbaseForm = TryCast(FormToOpen, CCCbaseForm)
        If Not FormToOpenWinUI Is Nothing Then
            FormToOpenWinUI.ThrowExceptionIfFormShouldNotBeOpened()
        Else
            'Confirm if User Permitted to open this Form
            Dim Permitted As Boolean = FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), FormToOpen.Name, "Open", PermissionObjectType.Screen, False)
            If Not Permitted Then
                Throw New FENSALIXPermissionException("Cannot open form '" & FormToOpen.Text & "', user has no permission", Nothing)
            End If
        End If
    End Sub

#End Region

End Class
