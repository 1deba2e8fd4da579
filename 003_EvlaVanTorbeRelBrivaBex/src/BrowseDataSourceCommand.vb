' Opens a maximised browse form over a data source, showing its default grid columns, its default
' lookup description columns, or all columns, as chosen at construction. InitialiseForDatasource
' must be called before execution. ExecuteCore builds a data view from that data set and fills its
' columns. It then sizes and centres the form against the invoking control's form and opens it as
' a child.
Imports EvlaVan.TorbeRel.VallaDor


Public Class BrowseDataSourceCommand
    Inherits CCCbaseDataEntryFormCommand

    Public Enum DataSourceLookupType
        DefaultColumns
        DefaultColumnsDesConly
        AllColumns
    End Enum
    ''' <summary>
    ''' Holds the lookup type, not a Boolean; the constructor always overwrites the AllColumns
    ''' default.
    ''' </summary>
    Private m_blnIsDefault As DataSourceLookupType = DataSourceLookupType.AllColumns
    ''' <summary>
    ''' Stays Nothing until InitialiseForDatasource runs.
    ''' </summary>
    Private m_dstFENSALIXDataSourceDataSet As FENSALIXDataSourceDataSet = Nothing

    Public Sub New(ByVal LookupType As DataSourceLookupType)
        MyBase.New()
        m_blnIsDefault = LookupType
        ' Any value other than the two default types falls through to the all-columns captions.
        If LookupType = DataSourceLookupType.DefaultColumnsDesConly Then
            SetProperties("Browse Lookup Description Columns...", "Browse the data source default columns used for Lookups", Nothing)
        ElseIf LookupType = DataSourceLookupType.DefaultColumns Then
            SetProperties("Browse Default View Columns...", "Browse the data source default columns used for grids", Nothing)
        Else
            SetProperties("Browse All Columns...", "Browse all data source columns", Nothing)
        End If
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim frm As FENSALIXBrowseDataTable
        Dim dsv As FENSALIXDataViewDataSet

        ' Fails here if InitialiseForDatasource was never called.
        FENSALIXCheck.CheckNotNothing(m_dstFENSALIXDataSourceDataSet, "FENSALIXDataSourceDataSet not set...Must call InitialiseForDatasource when executing")

        dsv = FENSALIXDataViewDataSet.CreateDataView(m_dstFENSALIXDataSourceDataSet, Nothing)
        If m_blnIsDefault = DataSourceLookupType.DefaultColumnsDesConly Then
            dsv.Columns.AddDefaultColumns(True)
        ElseIf m_blnIsDefault = DataSourceLookupType.DefaultColumns Then
            dsv.Columns.AddDefaultColumns(False)
        Else
            dsv.Columns.AddAllColumns(True, False)
        End If

        frm = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        frm.OverrideIsDesignTime = True
        frm.Initialise(m_dstFENSALIXDataSourceDataSet, dsv, False, True, True, True, True, True)
        frm.MaximiseWhenOpening = True
        FENSALIXFormLibrary.AutoResizeForm(ctl.FindForm, frm)
        FENSALIXFormLibrary.CenterFormToOwner(frm, ctl.FindForm)
        OpenChildForm(frm)
    End Sub

    Public Sub InitialiseForDatasource(ByVal Datasource As FENSALIXDataSourceDataSet)
        m_dstFENSALIXDataSourceDataSet = Datasource
    End Sub

End Class
