' Loads data source link rows, optionally limited to links between two given data sources, then
' fills in missing names, captions and screen labels. Load adds filter brackets to the view before
' calling the base load, so the filter shapes the fetch. Each row is then patched from a data
' source list that FindDataSourceRow fetches once and keeps in m_DataSourceList.
Imports System
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_vDataSourceLinkDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter

  ''' <summary>
  ''' When Nothing, Load adds no filter and every link the base load returns is kept.
  ''' </summary>
  Public Property DataSourceIDToMatch As Guid?
  Public Property DataSourceID As Guid

  Public Overrides Sub Load(data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, cmd As DataAccess.FENSALIXDataCommandParameters, StartRowIndex As System.Nullable(Of Integer), MaximumNumberOfRows As System.Nullable(Of Integer))

    If DataSourceIDToMatch.HasValue Then

      With CType(data, FENSALIX_vDataSourceLinkDataTable)
        'Filter for links between this data source and DataSourceIDToMatch
        dataView.Filters.StartBracketBlock()
        dataView.Filters.AddRow(LogicAndOr.And, .ParentDataSourceIDColumn, FilterOperator.OperatorEquals, Me.DataSourceID, False)
        dataView.Filters.AddRow(LogicAndOr.And, .ChildDataSourceIDColumn, FilterOperator.OperatorEquals, Me.DataSourceIDToMatch, False)
        dataView.Filters.EndBracketBlock()
        ' The second block opens with Or, giving (Parent = DataSourceID And Child = match) Or
        ' (Child = DataSourceID And Parent = match), so a link in either direction matches.
        dataView.Filters.StartBracketBlock()
        dataView.Filters.AddRow(LogicAndOr.Or, .ChildDataSourceIDColumn, FilterOperator.OperatorEquals, Me.DataSourceID, False)
        dataView.Filters.AddRow(LogicAndOr.And, .ParentDataSourceIDColumn, FilterOperator.OperatorEquals, Me.DataSourceIDToMatch, False)
        dataView.Filters.EndBracketBlock()
      End With

    End If

    MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

    For Each mydr As FENSALIX_vDataSourceLinkRow In data.Select

      ' Only blank names are filled; an ID missing from the list leaves the row as loaded.
      If mydr.ChildDataSourceID.HasValue AndAlso Len(mydr.ChildDataSourceName) = 0 Then
        Dim drDataSource As FENSALIX_DataSourceRow = FindDataSourceRow(mydr.ChildDataSourceID.Value)
        If drDataSource IsNot Nothing Then
          mydr.ChildDataSourceName = drDataSource.DataSourceName
          mydr.ChildCaption = drDataSource.Caption
        End If
      End If
      If mydr.ParentDataSourceID.HasValue AndAlso Len(mydr.ParentDataSourceName) = 0 Then
        Dim drDataSource As FENSALIX_DataSourceRow = FindDataSourceRow(mydr.ParentDataSourceID.Value)
        If drDataSource IsNot Nothing Then
          mydr.ParentDataSourceName = drDataSource.DataSourceName
          mydr.ParentCaption = drDataSource.Caption
        End If
      End If

      ' This runs after the lookups so a caption filled just above counts; a caption of Orders
      ' gives Orders screens.
      If Len(mydr.ChildApplicationScreens) = 0 AndAlso Len(mydr.ChildCaption) > 0 Then
        mydr.ChildApplicationScreens = mydr.ChildCaption & " screens"
      End If
      If Len(mydr.ParentApplicationScreens) = 0 AndAlso Len(mydr.ParentCaption) > 0 Then
        mydr.ParentApplicationScreens = mydr.ParentCaption & " screens"
      End If

    Next

  End Sub

  Private Function FindDataSourceRow(DataSourceID As Guid) As FENSALIX_DataSourceRow

    ' Fetched on the first lookup only, then reused for every later row and Load call on this
    ' adapter.
    If m_DataSourceList Is Nothing Then
      m_DataSourceList = FENSALIXMetaData.GetDataSourceList(False, UserProps)
    End If

    Return m_DataSourceList.FindByDataSourceID(DataSourceID)

  End Function

  Private m_DataSourceList As FENSALIX_DataSourceDataTable

End Class
