' Shows file import type categories in a grid, filtered by an optional import source type and an
' optional import type ID. It also attaches a details form and a delete command to that grid.
' OnLoad attaches the delete command first, then builds the filtered view and gives it to the
' grid. Both properties are read only while loading, so they must be set before OnLoad runs.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXImportTypeCategoryList

    Private _ImportSourceTypeValue As ImportSourceType? = Nothing

    Private _ImportFileImportTypeID As Guid?
    Public Property ImportFileImportTypeID() As Guid?
        Get
            Return _ImportFileImportTypeID
        End Get
        Set(ByVal value As Guid?)
            _ImportFileImportTypeID = value
        End Set
    End Property
    Public Property ImportSourceTypeValue() As ImportSourceType?
        Get
            Return _ImportSourceTypeValue
        End Get
        Set(ByVal value As ImportSourceType?)
            _ImportSourceTypeValue = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides any base member of the same name. It is raised from the grid's
    ''' DeleteCommandExecuted handler below.
    ''' </summary>
    Public Shadows Event OnImportTypeGridDeleteCommandExecuted()

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.SetStandardGridProperties()
        Me.LoadGridDatasource_ImportType()

    End Sub


    Private Sub LoadGridDatasource_ImportType()

        Dim tblImportTypeCategory As FENSALIX_FileImportTypeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportTypeDataTable)()

        Dim dvs As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblImportTypeCategory)

        ' Without a source type, only the condition added after this block limits the rows.
        If Me.ImportSourceTypeValue IsNot Nothing Then
            With dvs
                ' The nested brackets build ((source type blank OR source type = value) OR import
                ' type ID = ImportFileImportTypeID). For example, with a non-Custom value whose
                ' integer is 3 and an ID set, a row qualifies if its source type is blank or 3, or
                ' if it is that import type.
                .Filters.StartBracketBlock()
                .Filters.StartBracketBlock()
                .Filters.AddRow(LogicAndOr.[And], tblImportTypeCategory.ImportSourceTypeColumn, FilterOperator.OperatorIsBlank, Nothing, False)
                ' For Custom no equality row is added, so the inner bracket keeps only rows with a
                ' blank source type.
                If Not (ImportSourceTypeValue = ImportSourceType.Custom OrElse ImportSourceTypeValue = ImportSourceType.Custom) Then
                    .Filters.AddRow(LogicAndOr.[Or], tblImportTypeCategory.ImportSourceTypeColumn, FilterOperator.OperatorEquals, CInt(ImportSourceTypeValue), False)
                End If
                .Filters.EndBracketBlock()
                ' The ID lets one import type through even when its source type does not match.
                If Not FENSALIXBlankLibrary.IsBlank(Me.ImportFileImportTypeID) Then
                    .Filters.AddRow(LogicAndOr.[Or], tblImportTypeCategory.FileImportTypeIDColumn, FilterOperator.OperatorEquals, Me.ImportFileImportTypeID, False)
                End If
                .Filters.EndBracketBlock()
            End With
        End If


        ' This is added outside the brackets with And, so it applies whether or not the source
        ' type filter was built.
        dvs.Filters.AddRow(LogicAndOr.[And], tblImportTypeCategory.SystemTypeForImportDefinitionIDColumn, FilterOperator.OperatorEquals, Guid.Empty, False)

        grdImportType.SetDataSource(tblImportTypeCategory, dvs)

    End Sub

    Private Sub grdImportType_CreateDetailsForm(ByVal sender As System.Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdImportType.CreateDetailsForm
        e.DetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportTypeCategoryList_DetailsForm)()
    End Sub

    Private Sub SetStandardGridProperties()
        grdImportType.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportTypeCategoryList_TypeDeleteCommand)(Me)
        grdImportType.DeleteCommand.AutoDeleteChildData = True

    End Sub

    Private Sub grdImportType_DeleteCommandExecuted(ByVal sender As System.Object, ByVal e As FENSALIXCommandEventArgs) Handles grdImportType.DeleteCommandExecuted
        RaiseEvent OnImportTypeGridDeleteCommandExecuted()
    End Sub

End Class
