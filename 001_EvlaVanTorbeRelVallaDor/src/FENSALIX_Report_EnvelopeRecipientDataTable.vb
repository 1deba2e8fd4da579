' Renumbers the sequence numbers of the envelope recipient rows in this table into an unbroken run
' starting at 1, keeping their relative order, and removes a row by its key. The public
' parameterless constructor is marked obsolete in favour of the object factory, while the
' protected Boolean overload builds the same table without that attribute.
Option Explicit On
Option Strict On
Option Infer Off

Public Class FENSALIX_Report_EnvelopeRecipientDataTable
  Inherits baseFENSALIX_Report_EnvelopeRecipientDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Boolean is never read; it only gives this constructor a distinct signature that lacks the
  ''' Obsolete attribute.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Public Sub UpdateEffectiveCriteriaOrder(envelopeRecipients As FENSALIX_Report_EnvelopeRecipientDataTable)
    Dim currentEffectiveOrder As Integer
    Dim criteriaExpressions As List(Of FENSALIXCriteriaExpressionRowWithChildCount)

    FENSALIXCheck.CheckNotNothing(envelopeRecipients, "Links")

    ' ToList materializes the ordered rows here; a lazy query would only run after the next loop
    ' had written Nothing into every row, and would then yield no rows. Rows whose SequenceNumber
    ' is empty are left out and stay empty.
    Dim orderedEnvelopeRecipients As List(Of FENSALIX_Report_EnvelopeRecipientRow) = Me.Select().Where(Function(r) r.SequenceNumber.HasValue).OrderBy(Function(r) r.SequenceNumber.Value).ToList()

    'InPlace clear criteria effective order because instead of updating we need to insert criteria in this order
    For Each envelopeRecipient As FENSALIX_Report_EnvelopeRecipientRow In Me
      envelopeRecipient.SequenceNumber = Nothing
    Next

    ' Example: rows numbered 5, 2 and 9 plus one unnumbered row end as 2, 1 and 3, and the
    ' unnumbered row stays empty.
    currentEffectiveOrder = 1
    'update the effective order
    For Each envelopeRecipient As FENSALIX_Report_EnvelopeRecipientRow In orderedEnvelopeRecipients
      envelopeRecipient.SequenceNumber = currentEffectiveOrder
      currentEffectiveOrder += 1
    Next

    criteriaExpressions = New List(Of FENSALIXCriteriaExpressionRowWithChildCount)

    If criteriaExpressions.Count > 0 Then
      Dim comparer As FENSALIXCriteriaExpressionRowWithChildCountComparer
      Dim sortedCriteriaExpressions As FENSALIXCriteriaExpressionRowWithChildCount()

      'now sort just top level expressions
      comparer = FENSALIXObjectFactory.CreateObject(Of FENSALIXCriteriaExpressionRowWithChildCountComparer)(Me)
      sortedCriteriaExpressions = criteriaExpressions.ToArray()
      Array.Sort(sortedCriteriaExpressions, comparer)

      For Each criteriaExpression As FENSALIXCriteriaExpressionRowWithChildCount In sortedCriteriaExpressions
        If criteriaExpression.MaxChildCount > 0 Then
          'this is just a normal parent, give it a sequence
          criteriaExpression.ParentCriteriaExpressionRow.ProposedEffectiveOrder = currentEffectiveOrder
          currentEffectiveOrder = currentEffectiveOrder + 1
        End If
      Next
    End If
  End Sub

  Public Sub RemoveRowByReportEnvelopeRecipientID(reportEnvelopeRecipientID As Guid)
    Dim reportEnvelopeRecipient As FENSALIX_Report_EnvelopeRecipientRow

    reportEnvelopeRecipient = Me.FindByReportEnvelopeRecipientID(reportEnvelopeRecipientID)
    Me.RemoveRow(reportEnvelopeRecipient)
  End Sub

End Class
