Option Explicit On
Option Strict On
Option Infer On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXHelpTopicAddLinkForm
    Inherits CCCbaseDialogFormWithButtons


#Region " Constructors "

#End Region

#Region " Control Overriden Methods "

    Protected Overrides Function GetContextType() As ContextType
        Return ContextType.IgnoreMeImNotHereEvenForHelp
    End Function

    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        Me.LoadCombo()
        ' This must run after LoadCombo. Because optHelpPage starts checked in the designer, the
        ' page combo starts enabled and the URL box disabled.
        Me.UpdateControlStatus()

    End Sub

#End Region

#Region " Private Methods "

    Private Sub LoadCombo()
        Dim DataTable As FENSALIX_HelpTopicDataTable
        DataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)(Me)
        Dim HelpTopicDataView As FENSALIXDataViewDataSet
        HelpTopicDataView = FENSALIXDataViewDataSet.CreateDataView(DataTable)

        '' Add standard columns to data view
        DataTable.SetupDefaultHelpTopicDataView(DataTable, HelpTopicDataView)

        '' Display column(s)
        HelpTopicDataView.Columns.EnsureColumnsAreSelected(True, False,
                                                           DataTable.TitleColumn)

        '' Support column(s)
        HelpTopicDataView.Columns.EnsureColumnsAreSelected(False, False,
                                                           DataTable.HelpTopicIDColumn)

        '' Set default sort order(s)
        HelpTopicDataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending,
                                                         DataTable.TitleColumn)

        '' Set combo data after new data table and view is loaded.
        Me.cboHelpPage.Lookup = New FENSALIXLookup(DataTable,
                                              HelpTopicDataView,
                                              DataTable.HelpTopicIDColumn)

    End Sub

#End Region

#Region " Public Methods "
    Public Property SelectedLink As String
    Public Property SelectedLinkCaption As String
    Public Property SelectedLinkIsHelpFile As Boolean


    ''' <inheritdoc />
    Protected Overrides Sub OnOKClick()
        '' Do not leave the form until all business rules are respected
        Dim ValidationErrors As FENSALIXBrokenRulesList
        ValidationErrors = New FENSALIXBrokenRulesList()

        '' Gather the selected link to return to caller.
        If Me.optHelpPage.Checked = True Then
            '' Internal link to help page.
            FENSALIXValidationLibrary.ValidateNotBlank(Me.cboHelpPage.SelectedValue, Me.optHelpPage.Text, EnforcementLevel.StrictEnforcement, ValidationErrors)

        Else
            '' External website link.
            FENSALIXValidationLibrary.ValidateNotBlank(Me.txtURL.Text, Me.optWebSite.Text, EnforcementLevel.StrictEnforcement, ValidationErrors)
            ' The URL format check runs at warning level, while the blank checks are mandatory.
            FENSALIXValidationLibrary.ValidateURL(Me.txtURL.Text, Me.optWebSite.Text, EnforcementLevel.WarningEnforcement, ValidationErrors, True)

        End If

        '' Check the caption
        FENSALIXValidationLibrary.ValidateNotBlank(Me.txtCaption.Text, Me.lblLinkCaption.Text,
                                              EnforcementLevel.StrictEnforcement, ValidationErrors)

        '' Show results to user
        ValidationErrors = FENSALIXMessagePresentation.CheckValidationRulesWithUser(ValidationErrors,
                                                                                 Me.Name, Me.Name,
                                                                                 Me, Me.OKButtonControl, False)

        ' The dialog closes only through MyBase.OnOKClick below. With any remaining broken rule
        ' the form stays open with its entries intact.
        If ValidationErrors.IsAllValid = True Then

            '' Continue only if all request information provided
            If Me.optHelpPage.Checked = True Then
                '' Internal link to help page.
                If Not Me.cboHelpPage.SelectedValue Is Nothing Then
                    '' Assume help pages are saved with extension .htm
                    '' Add a .htm extension to the selected help page
                    SelectedLink = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboHelpPage.SelectedValue) & ".htm"

                    '' Add anchor text only if the end user provided anchor text
                    If Len(Me.cboHelpPageAnchors.Text) > 0 Then
                        ' The anchor text is appended as typed or picked, with no check against
                        ' the loaded anchor list.
                        SelectedLink &= "#" & Me.cboHelpPageAnchors.Text
                    End If
                    SelectedLinkCaption = Me.txtCaption.Text
                    ' This flag tells the caller whether SelectedLink is a help file name or a web
                    ' address.
                    SelectedLinkIsHelpFile = True
                End If

            Else
                '' EXTERNAL LINKS: Save the entire url in a property that will be accessible where this form is called.
                SelectedLink = FENSALIXValidationLibrary.EnsureURLStartsWithAPrefix(Me.txtURL.Text, "")
                SelectedLinkCaption = Me.txtCaption.Text
                Me.SelectedLinkIsHelpFile = False

            End If

            MyBase.OnOKClick()
        End If

    End Sub

    ''' <inheritdoc />
    Protected Overrides Sub OnCancelClick()
        ' The caller can test SelectedLink for Nothing to detect a cancel. SelectedLinkCaption and
        ' SelectedLinkIsHelpFile are not reset here.
        Me.SelectedLink = Nothing
        MyBase.OnCancelClick()
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub cboHelpPage_ValueChanged(sender As Object, e As EventArgs) Handles cboHelpPage.SelectedValueChanged

        '' Assume caption is help page name, unless user overrides the caption
        If Me.optHelpPage.Checked = True Then
            ' This overwrites the caption on every page change, including a caption the user
            ' already edited. It does nothing while the website option is selected.
            Me.txtCaption.Text = Me.cboHelpPage.Text
        End If

        '' Next, populate the HTML anchors based on the selected help page.
        Me.LoadAnchors()
    End Sub

    Private Sub LoadAnchors()
        '' Set up the combo to use entirely filled in adhoc table.
        Dim AnchorDataTable As FENSALIXAdHocDataTable
        AnchorDataTable = New FENSALIXAdHocDataTable
        ' Rows are added by hand below, so the table is marked as already loaded and not
        ' reloadable before it is bound to a lookup.
        AnchorDataTable.AllowReloadData = False
        AnchorDataTable.HasLoadedData = True

        Dim AnchorColumn As FENSALIXDataColumn
        AnchorColumn = New FENSALIXDataColumn("Anchor Name", GetType(String))
        AnchorDataTable.Columns.Add(AnchorColumn)

        '' Get the ID for the selected help page.
        Dim CurrentPageID As Nullable(Of Guid)
        ' With no page selected the conversion yields no value, so no help topic query is made.
        CurrentPageID = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.cboHelpPage.SelectedValue)

        If CurrentPageID.HasValue = True Then
            '' Find and load the page
            Dim DataTable As FENSALIX_HelpTopicDataTable
            DataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()
            Dim HelpTopicDataView As FENSALIXDataViewDataSet
            HelpTopicDataView = FENSALIXDataViewDataSet.CreateDataView(DataTable)

            '' Support column(s)
            HelpTopicDataView.Columns.EnsureColumnsAreSelected(False, False,
                                                               DataTable.HelpTopicIDColumn,
                                                               DataTable.ContentTextColumn)


            '' Select rows
            HelpTopicDataView.Filters.SetColumnFilter(DataTable.HelpTopicIDColumn,
                                                      CurrentPageID)

            '' Load
            DataTable.TableAdapter.Load(DataTable, HelpTopicDataView)

            If DataTable.Count = 1 Then
                '' Found ONE page to use to add anchors to.
                Dim Anchors As List(Of String)
                ' Anchors are read from this single page's content text and added in alphabetical
                ' order. When zero or several rows match the ID, no anchors are added and the
                ' combo is disabled below.
                Anchors = FENSALIX_HelpTopicDataTable.GetReferencedAnchors(DataTable(0).ContentText)
                For Each Anchor As String In Anchors.ToArray.OrderBy(Function(str) str)
                    AnchorDataTable.Rows.Add(Anchor)
                Next

            End If

        End If

        ' This branch is reached when no page is selected, the page is not found, or the page has
        ' no anchors. The combo is disabled and its selection cleared.
        If AnchorDataTable Is Nothing OrElse AnchorDataTable.Rows.Count = 0 Then
            '' Disable anchors combo control if no anchors defined in the selected help page.
            Me.cboHelpPageAnchors.Enabled = False
            Me.cboHelpPageAnchors.SelectedValue = Nothing

        Else
            '' Use normal anchor combo AND unfilter its dataview.
            AnchorDataTable.InferMissingMetaData()
            Me.cboHelpPageAnchors.Enabled = True

            '' Bind combo
            Dim AnchorDataView As FENSALIXDataViewDataSet
            AnchorDataView = FENSALIXDataViewDataSet.CreateDataView(AnchorDataTable)
            AnchorDataView.Columns.AddAllColumns(True, False)
            Dim Lookup As FENSALIXLookup
            Lookup = New FENSALIXLookup(AnchorDataTable, AnchorDataView, AnchorColumn)
            Me.cboHelpPageAnchors.Lookup = Lookup

        End If

    End Sub

    Private Sub txtURL_Leave(sender As Object, e As EventArgs) Handles txtURL.Leave
        '' Assume the caption is the url's name without the prefix.
        If Me.optWebSite.Checked = True Then
            Me.txtCaption.Text = FENSALIXStringLibrary.Replace(Me.txtURL.Text, "http://", "", StringComparison.OrdinalIgnoreCase)
            Me.txtCaption.Text = FENSALIXStringLibrary.Replace(Me.txtCaption.Text, "https://", "", StringComparison.OrdinalIgnoreCase)
        End If
    End Sub

    ''' <summary>
    ''' Radio button changes reach UpdateControlStatus through the group box's value change. The
    ''' radio buttons have no handlers of their own.
    ''' </summary>
    Private Sub grpLinkOptions_BindableValueChanged(sender As Object, e As EventArgs) Handles grpLinkOptions.BindableValueChanged
        '' Enable / disable radio buttons options the end user did not select
        Me.UpdateControlStatus()
    End Sub

    Private Sub UpdateControlStatus()
        '' Enable / disable radio buttons options the end user did not select
        Me.cboHelpPage.Enabled = Me.optHelpPage.Checked
        UpdateFontIsBold(Me.optHelpPage, Me.optHelpPage.Checked)
        Me.txtURL.Enabled = Me.optWebSite.Checked
        UpdateFontIsBold(Me.optWebSite, Me.optWebSite.Checked)

    End Sub

    ''' --- Summary
    ''' Show in BOLD the text for the options "enabled" for end user to provider info for.
    Private Shared Sub UpdateFontIsBold(ByVal Control As Control, ByVal IsBold As Boolean)
        ' A new Font is created only when the bold state actually changes. The new style replaces
        ' the whole style, so italic or underline on the control would be dropped.
        If Control.Font.Bold <> IsBold Then
            If IsBold = True Then
                Control.Font = New Drawing.Font(Control.Font, FontStyle.Bold)
            Else
                Control.Font = New Drawing.Font(Control.Font, FontStyle.Regular)
            End If
        End If
    End Sub

    Private Sub btnFindPage_Click(sender As Object, e As EventArgs) Handles btnFindPage.Click

        Dim Lookup As FENSALIXLookup
        Lookup = Me.cboHelpPage.Lookup

        If Not Lookup Is Nothing Then
            '' Careful... Datasource could have been altered especially if it came from a stored procedure!
            Dim FormName As String
            ' The details form type is looked up from the data source definition of the lookup's
            ' own table, rather than from a fixed form name.
            FormName = FENSALIXDataEntryFormFactory.GetFormNameForDataSource(Lookup.DataTable.DataSourceDefinition,
                                                                        False)
            Dim DetailsFormType As Type
            DetailsFormType = FENSALIXDataEntryFormFactory.GetInstance.FindDetailsFormType(FormName)

            Dim LookupForm As FENSALIXGenericMaintenanceListAndDetailsForm
            LookupForm = New FENSALIXGenericMaintenanceListAndDetailsForm(Lookup.DataTable, Lookup.DataView, DetailsFormType, Nothing, False)
            If Not LookupForm Is Nothing Then
                Me.cboHelpPage.MaintainDataForCombo(LookupForm, Nothing)
            End If

        End If

    End Sub

#End Region

End Class
