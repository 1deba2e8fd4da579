''' <summary>
''' Builds the criteria-entry form for one criteria expression row, choosing the form class from the
''' criteria type that ReportUserViews gives for that row. The shared CreateCriteriaForm forwards to
''' the overridable CreateCriteriaFormCore on whatever instance GetInstance returns, so a derived
''' factory can change the mapping without callers changing. Forms come from
''' FENSALIXObjectFactory.CreateObject. Lookup rows naming the snapshot id get the snapshot form,
''' date rows that describe a range get a taller date form, and any type not listed falls back to
''' the text form.
''' </summary>
Public Class FENSALIXCriteriaFormFactory
    Inherits VallaDor.CCCbaseSharedReplaceableLibrary(Of FENSALIXCriteriaFormFactory)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Public Shared Function CreateCriteriaForm(ByVal row As VallaDor.CCC_DataView_CriteriaExpressionRow, ByVal ReportUserViews As VallaDor.CCCReportUserViews) As CCCbaseCriteriaForm
        Return GetInstance.CreateCriteriaFormCore(row, ReportUserViews)
    End Function

    Protected Overridable Function CreateCriteriaFormCore(ByVal row As VallaDor.CCC_DataView_CriteriaExpressionRow, ByVal ReportUserViews As VallaDor.CCCReportUserViews) As CCCbaseCriteriaForm

        Dim resultCriteriaType As VallaDor.CriteriaType = ReportUserViews.GetCriteriaType(row, False)
        Select Case resultCriteriaType
            Case VallaDor.CriteriaType.Lookup
                ' The match ignores case and surrounding spaces, so " _snapshotId " becomes
                ' "_SNAPSHOTID" and picks the snapshot form, while any other or empty Expression1
                ' picks the list form.
                If Not row.Expression1 Is Nothing AndAlso row.Expression1.Length > 0 AndAlso row.Expression1.ToUpper.Trim = "_SNAPSHOTID" Then
                    Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForSnapshotID)
                Else
                    Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForLists)
                End If
            Case VallaDor.CriteriaType.DatePicker
                Dim dateForm As New FENSALIXCriteriaFormForDates
                ' The instance built on the previous line is discarded; the returned form is the
                ' one from the object factory.
                dateForm = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForDates)
                Dim Column As VallaDor.ICCCAvailableColumn = ReportUserViews.GetAvailableColumn(row)
                ' AndAlso binds tighter than OrElse, so this reads as (column found and
                ' DateTimeOptions = 1) or (CustomCriteriaType = 1); either condition alone makes
                ' the form tall.
                If Not Column Is Nothing AndAlso Column.DateTimeOptions.HasValue AndAlso CType(Column.DateTimeOptions, Byte) = 1 OrElse (row.CustomCriteriaType.HasValue AndAlso CType(row.CustomCriteriaType.Value, Integer) = 1) Then
                    ' Criteria Row is for a Date Range
                    ' In this case, the DateForm will display 2 Date Choosers simultaneously
                    dateForm.Height = 377
                End If
                Return dateForm
            Case VallaDor.CriteriaType.NumberPicker
                Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForNumbers)
            Case VallaDor.CriteriaType.BooleanPicker
                Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForBooleans)
            Case VallaDor.CriteriaType.SnapshotId
                Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForSnapshotID)
            ' Text entry is the fallback for every criteria type not handled above.
            Case Else
                Return VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaFormForText)
        End Select

    End Function
End Class
