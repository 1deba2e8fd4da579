''' <summary>
''' A dataset that holds screen information and allows it to be loaded
''' </summary>
Public Class CCCScreenDataSet
  Inherits TorbeRel.VallaDor.FENSALIXDataSet

  ''' <summary>
  ''' The relation from Screen to AlternateDataSource is what FindScreenDataSet later uses to load
  ''' child rows.
  ''' </summary>
  Protected Overrides Sub InitClass()
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_ScreenDataTable)(Me))
    EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Screen_AlternateDataSourceDataTable)(Me))

    EnsureRelationIsAdded(Screen.ScreenIDColumn, AlternateDataSource.ScreenIDColumn, "")
  End Sub

  Public ReadOnly Property Screen() As CCC_ScreenDataTable
    Get
      Return CType(Tables.Item("CCC_Screen"), CCC_ScreenDataTable)
    End Get
  End Property

  Public ReadOnly Property AlternateDataSource() As CCC_Screen_AlternateDataSourceDataTable
    Get
      Return CType(Tables.Item("CCC_Screen_AlternateDataSource"), CCC_Screen_AlternateDataSourceDataTable)
    End Get
  End Property

  ''' <summary>
  ''' Loads one screen by primary key and returns Nothing unless exactly one row comes back.
  ''' Alternate data sources are then loaded through a relation fetched by its name string, so that
  ''' name must match the relation added in InitClass.
  ''' </summary>
  Public Shared Function FindScreenDataSet(ByVal ScreenID As Guid) As CCCScreenDataSet
    Dim ds As New CCCScreenDataSet
    Dim screenTable As CCC_ScreenDataTable = ds.Screen
    Dim screenDv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(screenTable, ScreenID)
    screenTable.TableAdapter.Load(screenTable, screenDv)
    If screenTable.Count = 1 Then
      ds.LoadRelatedChildData(ds.Relations("FK_CCC_Screen_parentof_CCC_Screen_AlternateDataSource_ScreenID"))
      Return ds
    Else
      Return Nothing
    End If
  End Function

End Class
