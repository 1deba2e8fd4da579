''' <summary>
''' Supplies the current local time, UTC time and date, and lets tests or tools pin them to a fixed
''' moment. The override applies only while ShouldOverrideSystemDateTime is true and a value is
''' held. Setting DateTimeOverride also stores a UTC counterpart by subtracting the machine's
''' current UTC offset, and switching the flag off clears both values. UtcNow prefers that UTC value
''' and otherwise returns the local override unchanged. AreDatesTheSame treats two values less than
''' three seconds apart as equal, and treats two nulls as equal.
''' </summary>
Public Class FENSALIXDateTimeLibrary

#Region " Class Variables "
    Private Shared m_dtDateTimeOverride As Nullable(Of DateTime)
    Private Shared m_blnShouldOverrideSystemDateTime As Boolean = False
#End Region

#Region " Shared properties "
    Public Shared ReadOnly Property Now() As DateTime
        Get
            If ShouldOverrideSystemDateTime AndAlso m_dtDateTimeOverride.HasValue Then
                Return m_dtDateTimeOverride.Value
            Else
                Return DateTime.Now
            End If
        End Get
    End Property

    Public Shared ReadOnly Property UtcNow() As DateTime
        Get
            If ShouldOverrideSystemDateTime AndAlso UtcDateTimeOverride.HasValue Then
                'Make sure timezone matches, otherwise ToLocalTime() will be off...
                Return DateTime.SpecifyKind(UtcDateTimeOverride.Value, DateTimeKind.Utc)
            ElseIf ShouldOverrideSystemDateTime AndAlso m_dtDateTimeOverride.HasValue Then
                Return m_dtDateTimeOverride.Value
            Else
                Return DateTime.UtcNow
            End If
        End Get
    End Property

    Public Shared ReadOnly Property Today() As DateTime
        Get
            If ShouldOverrideSystemDateTime AndAlso m_dtDateTimeOverride.HasValue Then
                Return m_dtDateTimeOverride.Value.Date
            Else
                Return DateTime.Today
            End If
        End Get
    End Property
#End Region

#Region " Properties for changing output "
    Public Shared Property ShouldOverrideSystemDateTime As Boolean
        Get
            Return m_blnShouldOverrideSystemDateTime
        End Get
        Set(value As Boolean)
            m_blnShouldOverrideSystemDateTime = value
            ' Only switching off clears the overrides. An override assigned before the flag is
            ' switched on is kept and starts to apply once the flag becomes true.
            If Not m_blnShouldOverrideSystemDateTime Then
                DateTimeOverride = Nothing
                UtcDateTimeOverride = Nothing
            End If
        End Set
    End Property

    Public Shared Property DateTimeOverride() As Nullable(Of DateTime)
        Get
            Return m_dtDateTimeOverride
        End Get
        Set(value As Nullable(Of DateTime))
            m_dtDateTimeOverride = value
            ' The offset is taken for the present instant, not for the override's own date. For
            ' example, with an offset of one hour, an override of 12:00 stores 11:00 as the UTC
            ' override.
            Dim tsDifference As TimeSpan = TimeZoneInfo.Local.GetUtcOffset(DateTime.UtcNow)
            If value.HasValue Then
                UtcDateTimeOverride = value.Value.Subtract(tsDifference)
            Else
                UtcDateTimeOverride = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Can be assigned directly, but any later assignment to DateTimeOverride overwrites it.
    ''' </summary>
    Public Shared Property UtcDateTimeOverride() As Nullable(Of DateTime)
#End Region

#Region " Useful when defaulting DateTimes for the DB "
    Public Shared ReadOnly Property ZeroDate() As DateTime
        Get
            Return New DateTime(599266080000000000) '1900-01-01 00:00:00.000
        End Get
    End Property

    Public Shared ReadOnly Property MaxDate() As DateTime
        Get
            Return New DateTime(655889183400000000) '2079-06-06 23:59:00.000
        End Get
    End Property
#End Region

#Region " Useful when loading from the DB... "
    Public Shared Function AreDatesTheSame(Date1 As Nullable(Of DateTime), Date2 As Nullable(Of DateTime)) As Boolean
        If Date1.HasValue <> Date2.HasValue Then
            Return False
        ElseIf Date1.HasValue AndAlso Date2.HasValue Then
            Dim datDifference As TimeSpan = Date1.Value.Subtract(Date2.Value)
            ' Both bounds are strict. For example, 10:00:00 and 10:00:02.999 count as the same,
            ' while 10:00:00 and 10:00:03 do not.
            Return (datDifference.TotalMilliseconds < 3000) AndAlso (datDifference.TotalMilliseconds > -3000)
        Else
            Return True
        End If
    End Function
#End Region

End Class
