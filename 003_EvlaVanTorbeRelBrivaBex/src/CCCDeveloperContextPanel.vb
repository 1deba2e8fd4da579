Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Developer panel that shows and edits the stored screen record of the form in context, creating
''' an unsaved record when none exists.
''' </summary>
Public Class CCCDeveloperContextPanel

    Private m_DataSet As CCCScreenDataSet

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetProperties("Developer", BrivaBexResourcesLibrary.System, Nothing)

    End Sub

    Protected Overrides Function ShouldClearContext() As Boolean
        Return Me.MyContext Is Nothing

    End Function

    Protected Function GetScreenID(Form As CCCbaseForm) As Guid?
        Dim ScreenID As Guid? = Form.ScreenID
        If ScreenID Is Nothing Then 'the screen ID in the form is not loaded until some point in the load process. Therefore, load it directly from the table.
            Dim ScreenRow As CCC_ScreenRow = CCC_ScreenDataTable.FindScreenRow(Form.ScreenName)
            If ScreenRow IsNot Nothing Then
                ScreenID = ScreenRow.ScreenID
            End If
        End If
        Return ScreenID

    End Function

    Protected Overrides Sub LoadContextItemsIfRequired()

        ' Reset first, so a context that is not a CCCbaseForm leaves no earlier dataset for the
        ' save button to write.
        m_DataSet = Nothing
        Dim BaseForm As CCCbaseForm = TryCast(Me.MyContext, CCCbaseForm)

        If BaseForm IsNot Nothing Then
            Me.Visible = True

            'try and find an existing screen ID
            Dim ScreenID As Guid? = GetScreenID(BaseForm)

            If ScreenID IsNot Nothing Then

                m_DataSet = CCCScreenDataSet.FindScreenDataSet(ScreenID.GetValueOrDefault())
            End If

            Dim ScreenRow As CCC_ScreenRow 'the screen row to apply as context
            Dim DataSet As CCCDataViewDataSet
            If m_DataSet Is Nothing Then
                'no dataset - we were unable to obtain a screen ID. Therefore, create one
                'we create a new row in the Screen table. If the user then decides to make changes (if for instance they were previously using a third party screen designer), then a row already exists to update
                m_DataSet = CCCObjectFactory.CreateObject(Of CCCScreenDataSet)(Me)
                ' The new dataset is marked as loaded before the row is added, so it holds only
                ' the row built here.
                m_DataSet.AllowReloadData = False
                m_DataSet.Screen.HasLoadedData = True
                m_DataSet.AlternateDataSource.HasLoadedData = True
                ScreenRow = m_DataSet.Screen.NewRow
                With ScreenRow
                    .ScreenName = BaseForm.ScreenName
                    .ScreenCaption = BaseForm.Text
                    ' An empty Guid means the form has no data source, so MainDataSourceID stays
                    ' unset.
                    If BaseForm.DataSourceID <> Guid.Empty Then
                        .MainDataSourceID = BaseForm.DataSourceID
                    End If
                    ' Details and wizard forms are tested before the grid check, so a details form
                    ' containing a grid is not typed as SimpleGrid.
                    If CCCTypeLibrary.IsSameOrInheritedFrom(BaseForm, GetType(CCCbaseDetailsForm)) Then
                        .Type = ScreenType.DetailsForm
                        Dim ChildDT As CCCDataTable = BaseForm.GetDataTable()
                        If ChildDT IsNot Nothing Then
                            ' For example, a data source captioned "Customer" gives "Customer
                            ' Details".
                            .ScreenCaption = ChildDT.DataSourceDefinitionRow.Caption & " Details"
                        End If
                    ElseIf CCCTypeLibrary.IsSameOrInheritedFrom(BaseForm, GetType(CCCbaseWizardForm)) Then
                        .Type = ScreenType.Wizard
                    ElseIf BaseForm.FindGrid IsNot Nothing Then
                        .Type = ScreenType.ListForm
                    Else
                        .Type = ScreenType.Form
                    End If
                    .IsCAF = False
                    .IsPrimaryScreen = False
                End With
                m_DataSet.Screen.AddRow(ScreenRow)
                btnSave.Text = "Create New"
                lblNoScreenWarning.Visible = True
            Else
                ' An existing dataset is expected to hold this screen's row first.
                ScreenRow = m_DataSet.Screen.Item(0)
                btnSave.Text = "Update"
                lblNoScreenWarning.Visible = False
            End If

            CCCBindingSourceLibrary.SetDatasourceBinding(Me, ScreenRow, False)

            DataSet = CCCDataViewDataSet.CreateDataView(m_DataSet.AlternateDataSource)
            DataSet.View(0).ShouldSizeColumnstoFitGrid = True

            DataSet.Columns.EnsureColumnsAreSelected(True, False, m_DataSet.AlternateDataSource.DataSourceCaptionColumn)
            grdAlternateDataSources.SetDataSource(m_DataSet.AlternateDataSource, DataSet)
        Else
            Me.Visible = False
        End If

    End Sub

    Protected Overrides Sub ClearContextItems()
        Me.Visible = False
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Pushes pending field edits into the row; without it HasChanges can miss the last edit.
        CCC_ScreenDataTableBindingSource.EndEdit()
        If m_DataSet IsNot Nothing Then
            If m_DataSet.HasChanges Then
                m_DataSet.Save
                ' Accepting after saving means a further click with no edits saves nothing.
                m_DataSet.AcceptChanges
                btnSave.Text = "Update"
                lblNoScreenWarning.Visible = False
                CCCMessagePresentation.ShowMessage("Screen Data Saved", "Saved", FindForm(), btnSave, MessageIconType.InfoMessage)
            End If
        End If
    End Sub
End Class
