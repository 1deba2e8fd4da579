' Edits a criteria link, which filters this criteria's lookup list by the values entered for
' another criteria of the same report, matched against one column of this criteria's lookup data
' source. On initialisation the form takes the user views from a calling criteria details form. It
' then fills the criteria drop-down from the report's criteria table and the column lookup from
' this criteria's lookup source, and finally rewrites the help label. When the user picks a
' criteria, the column is filled in automatically if exactly one column of the lookup source
' points at the linked criteria's lookup source and value member. Validation adds a rule when the
' linked criteria can't be found or when the column's data type can't be implicitly converted to
' the criteria's type.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Allows user to link this criteria's lookup list to the value(s) entered for another criteria.
''' </summary>
Public Class CCCReportBuilder_CriteriaLinkDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_DataView_CriteriaLinkRow, VallaDor.CCCReportDataSet)

    Public Overloads Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_DataView_CriteriaLinkRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' get the UserViews from the calling form (usually CCCreportBuilder_CriteriaDetails)
        Dim fm As CCCReportBuilder_CriteriaDetails = TryCast(Me.CallingForm, CCCReportBuilder_CriteriaDetails)
        ' Without a CCCReportBuilder_CriteriaDetails caller, UserViews stays Nothing.
        ' GetMylookupDataSource then returns Nothing, so the column lookup is skipped, auto-fill
        ' does nothing and validation adds no extra rules.
        If fm IsNot Nothing Then
            Me.UserViews = fm.UserViews
        End If

        Me.SetupCriteriaLookup()

        Me.SetupColumnsLookup()

        Me.SetHelpText()


    End Sub

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        Me.SetHelpText()

    End Sub


#Region "Properties"


    ''' <summary>
    ''' The UserViews object contains all the information about the user's data sources etc.
    ''' </summary>
    Public Property UserViews As CCCReportUserViews
#End Region


#Region "private Methods"


    ''' <summary>
    ''' A missing ID becomes 0 through GetValueOrDefault. The typed FindBy returns Nothing when no
    ''' criteria has that key.
    ''' </summary>
    Private Function GetMyCriteriaRow() As VallaDor.CCC_DataView_CriteriaExpressionRow
        ' Find the criteria row we are linked FROM
        Dim reportDs As CCCReportDataSet = TryCast(Me.DataSet.OriginalDataSet, CCCReportDataSet)

        Return reportDs.Criteria.FindByDataViewCriteriaExpressionID(Me.DataRow.DataViewCriteriaExpressionID.GetValueOrDefault())
    End Function

    ''' <summary>
    ''' LinkedToDataViewCriteria holds a criteria name, since the criteria drop-down stores
    ''' CriteriaNameColumn. Returns Nothing when UserViews isn't set or no criteria has that name.
    ''' </summary>
    Private Function GetLinkedCriteriaRow() As VallaDor.CCC_DataView_CriteriaExpressionRow
        ' Find the criteria row we are linking TO
        Dim criteriaRow As VallaDor.CCC_DataView_CriteriaExpressionRow = Nothing

        If Me.UserViews IsNot Nothing Then
            criteriaRow = Me.UserViews.FindCriteria(Me.DataRow.LinkedToDataViewCriteria)
        End If

        Return criteriaRow
    End Function

    ''' <summary>
    ''' Returns Nothing when the own criteria row, UserViews or that criteria's lookup is missing.
    ''' Callers read Nothing as meaning no columns are available.
    ''' </summary>
    Private Function GetMylookupDataSource() As VallaDor.CCCDataSourceDataSet
        ' Return the data source dataset for the Me.dataRow's DataViewCriteriaExpressionID criteria expression 
        Dim ds As CCCDataSourceDataSet = Nothing

        Dim criteriaRow = GetMyCriteriaRow()
        If criteriaRow IsNot Nothing AndAlso Me.UserViews IsNot Nothing Then
            Dim lkup = Me.UserViews.GetCriteriaLookup(criteriaRow)
            If lkup IsNot Nothing Then
                ds = lkup.DataTable.DataSourceDefinition
            End If
        End If

        Return ds
    End Function


    ''' <summary>
    ''' Example: for criteria Region with no column chosen and a link to Country, the label reads
    ''' "The Lookup List for this criteria (Region) will be filtered where the &lt;Linked Column&gt;
    ''' field matches value(s) the user has entered for criteria 'Country'".
    ''' </summary>
    Private Sub SetHelpText()
        Dim criteriaName As String = ""
        Dim myCriteriaRow = GetMyCriteriaRow()
        If myCriteriaRow IsNot Nothing Then criteriaName = "(" & myCriteriaRow.CriteriaName & ") "


        Dim linkedDataSourceColumnName As String
        If Len(Me.DataRow.LinkedDataSourceColumnName) > 0 Then linkedDataSourceColumnName = "'" & Me.DataRow.LinkedDataSourceColumnName & "'" Else linkedDataSourceColumnName = "<Linked Column>"

        Dim linkedToDataViewCriteria As String
        If Len(Me.DataRow.LinkedToDataViewCriteria) > 0 Then linkedToDataViewCriteria = "'" & Me.DataRow.LinkedToDataViewCriteria & "'" Else linkedToDataViewCriteria = "<Linked To Criteria>"

        Me.lblHelpExample.Text = "The Lookup List for this criteria " & criteriaName & "will be filtered where the " & linkedDataSourceColumnName & " field matches value(s) the user has entered for criteria " & linkedToDataViewCriteria

    End Sub


    ''' <summary>
    ''' Lists the report's whole criteria table, showing and storing CriteriaName.
    ''' </summary>
    Private Sub SetupCriteriaLookup()

        Dim reportDs = TryCast(Me.DataSet.GetMostOriginalDataSet(), CCCReportDataSet)

        Dim criteriaTbl As VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable = reportDs.Criteria

        Dim dvDs = CCCDataViewDataSet.CreateDataViewDefault(criteriaTbl)
        Dim lu As New CCCLookup(criteriaTbl, dvDs, criteriaTbl.CriteriaNameColumn)

        ' and load the lookup into our CCCField
        Me.LinkedToDataViewCriteriaCccField.ReloadDropDownList(lu)


    End Sub

    Private Sub SetupColumnsLookup()


        ' use the data source of this criteria's lookup to get a list of columns
        Dim dsrc As CCCDataSourceDataSet = Me.GetMylookupDataSource()

        If dsrc Is Nothing Then Exit Sub

        dsrc.Columns.IgnoreMetaData = False

        ' The lookup shows the caption column, sorted ascending, while the value stored in the row
        ' is DataSourceColumnName.
        Dim coldv = CCCDataViewDataSet.CreateDataView(dsrc.Columns)

        coldv.Columns.EnsureColumnIsSelected(True, False, dsrc.Columns.CaptionColumn)
        coldv.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dsrc.Columns.CaptionColumn)

        Dim lu As New CCCLookup(dsrc.Columns, coldv,
                                dsrc.Columns.DataSourceColumnNameColumn)

        Me.LinkedDataSourceColumnNameCccField.Lookup = lu
    End Sub


    Private Sub LinkedToDataViewCriteriaCccField_ValueChanged(sender As Object, e As EventArgs) Handles LinkedToDataViewCriteriaCccField.ValueChanged
        ' Only value changes typed or picked by the user are handled, and an empty value is
        ' ignored, so the help text is left as it was in that case.
        If Me.LinkedToDataViewCriteriaCccField.IsUserEnteringValue AndAlso Len(CStr(Me.LinkedToDataViewCriteriaCccField.Value)) <> 0 Then
            ' OK to process this value change.

            ' get the lookup data source for this criteria
            Dim linkedDsrc As CCCDataSourceDataSet = Me.GetMylookupDataSource()

            If linkedDsrc IsNot Nothing AndAlso Me.UserViews IsNot Nothing Then

                ' Get the criteria row for the LINK TO field
                Dim toCriteriaRow = Me.GetLinkedCriteriaRow()

                If toCriteriaRow IsNot Nothing Then

                    Dim LinkedToLookup = Me.UserViews.GetCriteriaLookup(toCriteriaRow)

                    If LinkedToLookup IsNot Nothing Then
                        ' A column matches when its own lookup points at the same data source and
                        ' value column as the linked criteria's lookup. For example, a CountryID
                        ' column whose lookup is Countries.CountryID matches a criteria whose
                        ' lookup is Countries by CountryID. With zero or several matches the
                        ' column field is left unchanged.
                        Dim linked = linkedDsrc.Columns.Where(Function(col) col.LookupDataSourceName = LinkedToLookup.DataTable.DataSourceDefinitionRow.DataSourceName AndAlso col.LookupDataSourceColumnName = LinkedToLookup.LookupValueMember)
                        If linked.Count = 1 Then Me.LinkedDataSourceColumnNameCccField.Value = linked.First.DataSourceColumnName
                    End If
                End If
            End If
            Me.SetHelpText()
        End If

    End Sub

    Private Sub LinkedDataSourceColumnNameCccField_ValueChanged(sender As Object, e As EventArgs) Handles LinkedDataSourceColumnNameCccField.ValueChanged
        Me.SetHelpText()
    End Sub

    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        Dim brokenRules = MyBase.ValidateForm()

        ' The link checks run only after every base rule passes and when UserViews is set.
        If CCCBrokenRulesList.GetRulesAreAllValid(brokenRules) AndAlso Me.UserViews IsNot Nothing Then
            ' Check that the toCriteriaRow has a valid data type definition.
            Dim toCriteriaRow = Me.GetLinkedCriteriaRow()

            If toCriteriaRow Is Nothing Then
                ' Cannot link to this criteria
                brokenRules.Add(Me.LinkedToDataViewCriteriaCccField.GetCaption & " doesn't refer to a valid criteria expression from this report")
            Else
                ' Get the data type of the criteria
                Dim toCriteriaAvailableColumn = Me.UserViews.GetAvailableColumn(toCriteriaRow)


                ' Get the data type of the selected column
                Dim linkedDsrc As CCCDataSourceDataSet = Me.GetMylookupDataSource()

                Dim linkedSourceColumnRow As VallaDor.CCC_DataSource_ColumnRow


                ' If the criteria's column has no CodeDataType, there is no lookup source, or the
                ' chosen column is missing or has no type, then no type rule is added.
                If toCriteriaAvailableColumn IsNot Nothing AndAlso
                    Len(toCriteriaAvailableColumn.CodeDataType) > 0 AndAlso
                    linkedDsrc IsNot Nothing Then

                    Dim toCriteriaDataType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(toCriteriaAvailableColumn.CodeDataType)

                    linkedSourceColumnRow = linkedDsrc.Columns.FindByDataSourceColumnName(Me.DataRow.LinkedDataSourceColumnName)

                    If linkedSourceColumnRow IsNot Nothing AndAlso len(linkedSourceColumnRow.CodeDataType) > 0 Then
                        Dim linkedDataType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(linkedSourceColumnRow.CodeDataType)

                        ' Conversion is checked from the column's type to the criteria's type,
                        ' matching the direction in which column values are compared against
                        ' entered criteria values.
                        If Not CCCDataTypeConverter.AllowImplicitConvert(linkedDataType, toCriteriaDataType, True) Then
                            brokenRules.Add("The data type of the " & Me.LinkedToDataViewCriteriaCccField.GetCaption & " (" & toCriteriaDataType.Name & ") isn't compatible with the data type of the " & Me.LinkedDataSourceColumnNameCccField.GetCaption & " (" & linkedDataType.Name & ")")
                        End If
                    End If

                End If

            End If

        End If

        Return brokenRules
    End Function

#End Region

End Class
