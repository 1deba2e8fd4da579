''' <summary>
''' Typed table of report gauge shapes: new rows default IsFixed to False, and a shared finder loads
''' a single row by GaugeShapeID. The finder creates a fresh table through FENSALIXObjectFactory and
''' builds a single-primary-key view over it. It then loads from either the current database or the
''' main system database, chosen by the current database's CAF version.
''' </summary>
Public Class FENSALIX_Report_GaugeShapeDataTable
    Inherits baseFENSALIX_Report_GaugeShapeDataTable

#Region " Structors "

    ''' <summary>
    ''' Marked obsolete so callers go through FENSALIXObjectFactory.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Lets derived code construct the table without the obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

    End Sub

#End Region

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Base defaults are applied first, so IsFixed False overrides any base value for new rows.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Report_GaugeShapeRow)
        MyBase.CustomDefaultValues(Row)

        Row.IsFixed = False
    End Sub

#Region " Find Functions "

    Public Shared Function FindGaugeShapeRow(ByVal GaugeShapeID As Guid) As FENSALIX_Report_GaugeShapeRow
        If FENSALIXDatabaseConnectInfo.CurrentDBInfo.DatabaseCAFVersion >= New FENSALIXVersion(17, 3, 0, 0) Then
            Dim Items As FENSALIX_Report_GaugeShapeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_GaugeShapeDataTable)
            Dim PKDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(Items, GaugeShapeID)
            Items.TableAdapter.Load(Items, PKDV)

            ' Exactly one row must match; no match, or more than one, returns Nothing, so callers
            ' must check for Nothing.
            If Items.Count = 1 Then
                Return Items(0)
            Else
                Return Nothing
            End If
        Else
            Dim d As FENSALIX_Report_GaugeShapeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_GaugeShapeDataTable)
            Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(d, GaugeShapeID)
            d.TableAdapter.LoadFromOtherDatabase(d, DV, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)

            If d.Count = 1 Then
                Return d(0)
            Else
                Return Nothing
            End If
        End If
    End Function

#End Region

End Class
