''' <summary>
''' Keyed by column caption using the default case-sensitive comparer. Adding two columns with the
''' same caption throws ArgumentException.
''' </summary>
Public Class CCCRDLColumnFormatList
    Inherits Dictionary(Of String, CCCRDLColumnFormat)

#Region "Private Member Fields"
    Private lstConditionColumnNames As New List(Of String)
#End Region

    Public Sub Initialise(Report As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet)
        ' Work is skipped only when the report has no formats and a user view exists with none.
        ' With no user view, the columns are still added and then all removed.
        If Report.Formats.Count > 0 OrElse _
            UserViewForReport Is Nothing OrElse UserViewForReport.Formats.Count > 0 Then
            'Add the column formats
            Dim columns() As FENSALIX_Report_ColumnRow = Report.Columns.SelectOrdered("")
            For Each col As FENSALIX_Report_ColumnRow In columns
                Add(col)
            Next

            'Start with the system formats first.
            ' - These only apply to the report themselves and not to the dataview
            ' - Because these formats are defined on the default view for the data source (if any)
            '   or the Report Data Source is linked to a dataview which applies the default
            'We do need to create a dataview for the report to get these formats
            Dim dvReportView As FENSALIXDataViewDataSet = Nothing

            'For custom reports
            ' - all the formats are in the View.
            ' - If the ShouldTurnOffSystemFormatting option on the dataview is 
            ' set then don't add any system formats.
            If (UserViewForReport Is Nothing OrElse Not UserViewForReport.GetMainDataViewRow.ShouldTurnOffSystemFormatting.GetValueOrDefault) AndAlso Report.Formats.Count > 0 Then
                ' System formats come from a view exported from the report. They are added only
                ' when the user view doesn't turn system formatting off.
                dvReportView = Report.ExportViewForReport(True, False, False, True, False)
            End If
            If Not dvReportView Is Nothing Then
                ' System formats are added before user view formats, so system entries come first
                ' in each expression list.
                For Each condn As FENSALIX_DataView_ConditionalFormattingExpressionRow In dvReportView.Formats.SelectOrdered()
                    AddColumnExpressions(condn)
                    ' Names are kept in the same order as the expressions. The same name appears
                    ' twice if both views hold it.
                    lstConditionColumnNames.Add(FENSALIXDataTableConditionalFormatLibrary.GetExpressionName(condn))
                Next
            End If

            'For custom reports
            ' - all the formats are in the View.
            If Not UserViewForReport Is Nothing Then
                For Each condn As FENSALIX_DataView_ConditionalFormattingExpressionRow In UserViewForReport.Formats.SelectOrdered()
                    AddColumnExpressions(condn)
                    lstConditionColumnNames.Add(FENSALIXDataTableConditionalFormatLibrary.GetExpressionName(condn))
                Next
            End If

            'Remove all columns with out expressions
            RemoveColumnsWithNoExpressions()

        End If
    End Sub
    Public Function GetConditionColumnNames() As String()
        Return lstConditionColumnNames.ToArray()
    End Function

    Public Sub AddColumnExpressions(FormatRow As FENSALIX_DataView_ConditionalFormattingExpressionRow)
        Dim condExpression As String = GetConditionExpression(FormatRow)
        Dim columns() As CCCRDLColumnFormat = GetColumnFormatExpressions(FormatRow.ColumnList)
        For Each colFormat As CCCRDLColumnFormat In columns
            ' Colours are added only when set. Bold, italic and underline are added only when
            ' True, so a rule can switch them on but never off.
            If FormatRow.TextBackColour.HasValue Then colFormat.TextBackColourExpressions.Add(New CCCRDLFormatExpression(condExpression, CCCRDLLibrary.FormatColourForRDL(FormatRow.TextBackColour.Value)))
            If FormatRow.TextFontColour.HasValue Then colFormat.TextFontColourExpressions.Add(New CCCRDLFormatExpression(condExpression, CCCRDLLibrary.FormatColourForRDL(FormatRow.TextFontColour.Value)))
            If FormatRow.TextIsBold.GetValueOrDefault Then colFormat.TextIsBoldExpressions.Add(New CCCRDLFormatExpression(condExpression, CCCRDLLibrary.FormatFontWeightForRDL(True)))
            If FormatRow.TextIsItalic.GetValueOrDefault Then colFormat.TextIsItalicExpressions.Add(New CCCRDLFormatExpression(condExpression, CCCRDLLibrary.FormatFontStyleForRDL(True)))
            If FormatRow.TextIsUnderline.GetValueOrDefault Then colFormat.TextIsUnderlineExpressions.Add(New CCCRDLFormatExpression(condExpression, CCCRDLLibrary.FormatTextDecorationForRDL(True)))
        Next
    End Sub
    Private Function GetConditionExpression(format As FENSALIX_DataView_ConditionalFormattingExpressionRow) As String
        Dim colName As String = FENSALIXDataTableConditionalFormatLibrary.GetExpressionName(format)

        colName = CCCRDLLibrary.CleanColumnName(colName)
        ' e.g. an expression name that cleans to Cond1 gives "Fields!Cond1.Value=True", so the
        ' data must carry a Boolean field of that name.
        Return String.Format("Fields!{0}.Value=True", colName)
    End Function

    Public Function GetColumnFormatExpressions(ColumnList As String) As CCCRDLColumnFormat()

        Dim colFormats As New List(Of CCCRDLColumnFormat)()
        ' A Nothing or empty list applies the rule to every column, since Len(Nothing) is 0.
        If Len(ColumnList) > 0 Then

            Dim splitColumnList() As String = ColumnList.Split(","c)
            For Each colName As String In splitColumnList
                colName = colName.Trim()
                ' "[Amount]" becomes "Amount". Names with no matching caption are skipped
                ' silently, and a name listed twice gets the expression twice.
                colName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(colName, "[", "]")
                colName = colName.Trim()

                Dim format As CCCRDLColumnFormat = Nothing
                TryGetValue(colName, format)
                If Not format Is Nothing Then colFormats.Add(format)
            Next

        Else
            colFormats.AddRange(Me.Values())
        End If

        Return colFormats.ToArray()
    End Function

    Public Overloads Sub Add(col As FENSALIX_Report_ColumnRow)
        Add(New CCCRDLColumnFormat(col))
    End Sub

    Public Overloads Sub Add(col As CCCRDLColumnFormat)
        MyBase.Add(col.ColumnName, col)
    End Sub

    Public Sub RemoveColumnsWithNoExpressions()
        'Remove all columns with out expressions
        Dim removeColFormats As New List(Of CCCRDLColumnFormat)()
        ' Removal is deferred because changing the dictionary while enumerating Values throws.
        For Each colFormat As CCCRDLColumnFormat In Me.Values
            If Not colFormat.HasAnyExpressions Then removeColFormats.Add(colFormat)
        Next
        For Each colFormat As CCCRDLColumnFormat In removeColFormats
            Remove(colFormat.ColumnName)
        Next
    End Sub

End Class
