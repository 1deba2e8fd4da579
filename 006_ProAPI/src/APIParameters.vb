''' <summary>
''' Maps the query parameter names this service accepts to the names the data endpoints use.
''' </summary>
Public Class APIParameters

    'Map http parameters to query parameters
    Public Shared ReadOnly Students As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From
        {
            {"lastModifiedAfter", "lastModifiedAtGreaterThanOrEquals"},
             {"lastModifiedBefore", "lastModifiedAtLessThanOrEquals"},
            {"sortOrder", "_sortOrder"}
        }

    ''' <summary>
    ''' Organisations carries the same three renames as Students, and the lookup ignores case, so a
    ''' caller's "SORTORDER" still finds the "_sortOrder" entry. Each "After" and "Before" name maps
    ''' to an inclusive bound, GreaterThanOrEquals or LessThanOrEquals, never a strict one.
    ''' </summary>
    Public Shared ReadOnly Organisations As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From
        {
            {"lastModifiedAfter", "lastModifiedAtGreaterThanOrEquals"},
             {"lastModifiedBefore", "lastModifiedAtLessThanOrEquals"},
            {"sortOrder", "_sortOrder"}
        }

    ''' <summary>
    ''' Fees add a transaction date range ahead of the lastModified pair, so transactionAfter and
    ''' transactionBefore become inclusive bounds on transactionOn. All five keys differ, which the
    ''' collection initializer needs, because Dictionary.Add throws on a repeated key.
    ''' </summary>
    Public Shared ReadOnly Fees As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From
        {
            {"transactionAfter", "transactionOnGreaterThanOrEquals"},
             {"transactionBefore", "transactionOnLessThanOrEquals"},
             {"lastModifiedAfter", "lastModifiedAtGreaterThanOrEquals"},
             {"lastModifiedBefore", "lastModifiedAtLessThanOrEquals"},
            {"sortOrder", "_sortOrder"}
        }

    ''' <summary>
    ''' Payments rename the paid date range to bounds on paidOn and lengthen originalTransactionRef
    ''' to originalTransactionReference.
    ''' </summary>
    Public Shared ReadOnly Payments As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From
        {
            {"paidAfter", "paidOnGreaterThanOrEquals"},
             {"paidBefore", "paidOnLessThanOrEquals"},
             {"originalTransactionRef", "originalTransactionReference"},
             {"lastModifiedAfter", "lastModifiedAtGreaterThanOrEquals"},
             {"lastModifiedBefore", "lastModifiedAtLessThanOrEquals"},
            {"sortOrder", "_sortOrder"}
        }

    ''' <summary>
    ''' Offerings rename only sortOrder. The offeringId argument is passed separately by the
    ''' controller.
    ''' </summary>
    Public Shared ReadOnly OfferingPICS As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From
        {
            {"sortOrder", "_sortOrder"}
        }


End Class
