' Edits a category and, for new records, stamps the data source ID supplied by Initialise. After a
' store with no broken rules, it passes the category name back to the list form that opened it.
' Initialise should run before the row is set up, because the new-record stamp reads the ID it
' saves.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCCategoryDetailsForm
    Inherits CCCbaseDetailsForm(Of CCC_CategoryRow, CCCDataSet)

    Private m_CategoryListForm As CCCCategoryListForm
    Private m_LimitToDataSourceID As Guid

    Public Sub Initialise(ByVal CategoryListForm As CCCCategoryListForm, ByVal LimitToDataSourceID As Guid)
        CCCCheck.CheckNotNothing(CategoryListForm, "CategoryListForm")

        m_CategoryListForm = CategoryListForm
        m_LimitToDataSourceID = LimitToDataSourceID
        ' Clears the list form's pending categories, so categories from an earlier details session
        ' are not carried into this one.
        m_CategoryListForm.ClearCategoriesToCheckAfterDetailsFormCloses()

    End Sub

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        ' Only new records get the limiting data source ID; existing rows keep their own.
        If FormDataMode = FormDataMode.NewRecord Then
            DataRow.DataSourceID = m_LimitToDataSourceID
        End If
    End Sub

    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As CCCBrokenRulesList
        Dim list As CCCBrokenRulesList = MyBase.StoreChangesIfValid(IgnoreDataConflicts)

        If list.IsAllValid Then
            Dim CategoryChanged As String = DataRow.Category

            ' A form used without Initialise has no list form, so the category is simply not
            ' reported.
            If m_CategoryListForm IsNot Nothing Then
                m_CategoryListForm.AddCategoryToCheckAfterDetailsFormCloses(CategoryChanged)
            End If
        End If

        Return list
    End Function

End Class
