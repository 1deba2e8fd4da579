' A form that binds a grid to the data source named by a field layout. Setup takes a loaded layout
' data set, or loads one by Guid, and reads its first layout row. It builds a table for that row's
' data source and binds it to grd through a view that subclasses can replace by overriding
' SetupCreateDefaultView. The same row supplies the caption, the tooltip and the "FieldLayout:"
' context strings. When the grid asks for a details form, it gets a
' FENSALIXFieldLayoutDataSourceDetails set up with the same layout data set.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFieldLayoutDataSource
    Inherits CCCbaseForm

    Private _FieldLayout As FENSALIXFieldLayoutDataSet
    Public Property FieldLayout As FENSALIXFieldLayoutDataSet
        Get
            Return _FieldLayout
        End Get
        Set(value As FENSALIXFieldLayoutDataSet)
            _FieldLayout = value
        End Set
    End Property

    Public ReadOnly Property FieldLayoutMainRow As FENSALIX_FieldLayoutRow
        Get
            ' Needs FieldLayout to be set first, and returns Nothing when the layout table has no
            ' rows.
            Return (From Row As FENSALIX_FieldLayoutRow In FieldLayout.FieldLayout.Select).FirstOrDefault
        End Get
    End Property

    Public Overridable Sub Setup(FieldLayout As FENSALIXFieldLayoutDataSet)
        Me.FieldLayout = FieldLayout
        ' The ?. makes the ID nullable, so a layout with no main row goes to the Else branch and
        ' gets a blank caption.
        Dim DataSourceID = FieldLayoutMainRow?.DataSourceID
        If DataSourceID.HasValue Then

            Dim tbl = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.FindDataSource(DataSourceID.Value))

            ' Overridable hook; the base version ignores FieldLayout and builds the default view
            ' from the table alone.
            Dim Dvf = SetupCreateDefaultView(tbl, FieldLayout)
            Me.grd.SetDataSource(tbl, Dvf)
            Me.Text = FieldLayoutMainRow?.FieldLayoutName
        Else
            ' No datasource specified for layout.
            Me.Text = ""
        End If

        ' Len returns 0 for Nothing, so a missing row or empty extra info hides the tooltip area.
        If Len(FieldLayoutMainRow?.ScreenExtraInfo) > 0 Then
            TooltipFieldLayoutArea.Visible = True
            TooltipFieldLayoutArea.Tooltip = FieldLayoutMainRow.ScreenExtraInfo
        Else
            TooltipFieldLayoutArea.Visible = False
        End If

    End Sub

    Public Overridable Function SetupCreateDefaultView(tbl As FENSALIXDataTable, FieldLayout As FENSALIXFieldLayoutDataSet) As FENSALIXDataViewDataSet
        Return FENSALIXDataViewDataSet.CreateDataViewDefault(tbl)
    End Function

    Public Sub Setup(FieldLayoutID As Guid)
        ' Loads the layout by ID, then runs the overridable Setup, so subclass overrides still
        ' apply.
        Dim FieldLayout As FENSALIXFieldLayoutDataSet = FENSALIXFieldLayoutDataSet.GetFieldLayout(FieldLayoutID, Nothing)
        Setup(FieldLayout)
    End Sub

    Protected Overridable Sub grd_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grd.CreateDetailsForm
        ' The factory is given this form, and the details form is set up with the same layout data
        ' set before the grid receives it.
        Dim f = FENSALIXObjectFactory.CreateObject(Of FENSALIXFieldLayoutDataSourceDetails)(Me)
        f.Setup(FieldLayout)
        e.DetailsForm = f
    End Sub

    Public Overrides Function GetScreenCaption() As String
        Return FieldLayoutMainRow.FieldLayoutName
    End Function

    Public Overrides ReadOnly Property ScreenName As String
        Get
            ' Uses the same "FieldLayout:" prefix as the details form's name and context strings.
            Return "FieldLayout:" & FieldLayoutMainRow.FieldLayoutName
        End Get
    End Property

    Protected Overrides Function GetUniqueStringForContext() As String
        Return "FieldLayout:" & FieldLayoutMainRow.FieldLayoutName
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Return {"FieldLayout:" & FieldLayoutMainRow.FieldLayoutName}
    End Function

End Class
