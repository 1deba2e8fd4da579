''' <summary>
''' Step of the statistical column wizard that limits the related rows counted or summed: the filter
''' is built over the child data source of the link picked in the previous step, and kept in
''' MyWizard.Filter for the final step.
''' </summary>
Public Class FENSALIXStatColumnWizard_Filter
    Inherits BrivaBex.FENSALIXBaseWizardStep

    Private ReadOnly lblFilter As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(6)}
    Private WithEvents btnFilterBuilder As New Button With {.Text = "&Filter...", .Dock = DockStyle.Bottom, .Height = 26}

    Public Sub New()
        MyBase.New()
        Me.StepName = "Filter Related Rows"
        Me.StepDescription = "Optionally limit the related rows that are included in the statistic."
        Me.Controls.Add(lblFilter)
        Me.Controls.Add(btnFilterBuilder)
    End Sub

    Public Shadows ReadOnly Property MyWizard() As FENSALIXStatColumnWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXStatColumnWizard)
        End Get
    End Property

    ''' <summary>
    ''' A filter over the linked data source is started when there is none, or when the link now
    ''' leads to another data source; one already built for it is kept.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        Dim Link As FENSALIX_DataSource_LinkRow = If(MyWizard.Column IsNot Nothing, MyWizard.Column.Link, MyWizard.ColumnDataSourceLink)
        If Link IsNot Nothing Then
            Dim ChildDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Link.ChildDataSourceID.GetValueOrDefault)
            If ChildDataSource IsNot Nothing AndAlso (MyWizard.Filter Is Nothing OrElse MyWizard.Filter.GetDataSourceDefinition Is Nothing OrElse MyWizard.Filter.GetDataSourceDefinition.DataSourceRow.DataSourceID <> ChildDataSource.DataSourceRow.DataSourceID) Then
                MyWizard.Filter = FENSALIXDataViewDataSet.CreateDataView(ChildDataSource)
            End If
        End If
        ShowFilter()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)
        If e.Direction = NavigationDirection.Forward AndAlso MyWizard.Filter Is Nothing Then
            e.BrokenRules.Add("Choose the related data source first.", VallaDor.EnforcementLevel.StrictEnforcement)
        End If
    End Sub

    Private Sub ShowFilter()
        btnFilterBuilder.Enabled = MyWizard.Filter IsNot Nothing
        Dim Description As String = If(MyWizard.Filter Is Nothing, "", MyWizard.Filter.GetFilterDescription(True, " "))
        lblFilter.Text = If(Len(Description) = 0, "All related rows are included.", "Related rows included: " & Description) & vbNewLine & vbNewLine & MyWizard.GetSummary()
    End Sub

    Private Sub btnFilterBuilder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilterBuilder.Click
        Dim frm As FENSALIXDataViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
        frm.Initialise(MyWizard.Filter, "Data Source: " & MyWizard.Filter.GetDataSourceDefinition.DataSourceRow.Caption, True, False, False, False, False, False, False, Nothing, True, False, True)
        AddHandler frm.FormClosed, Sub(s, a) ShowFilter()
        OpenChildForm(frm)
    End Sub

End Class
