''' <summary>
''' Used to sanitize Excel column text field format to an extent where Excel will conform to some accepted practices
''' </summary>
Public Class FENSALIXExcelFormatExpressions
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXExcelFormatExpressions)

#Region "Constructors"

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Checks the Current format against our predefined list - these are safe formats that will nicely translate into
    ''' Excel's more differing text format styles
    ''' </summary>
    ''' <param name="strFormat">The current Column text field to check against</param>
    ''' <returns>True if the format is safe, false otherwise</returns>
    Protected Overridable Function IsTextFieldFormatInWhiteList(ByVal strFormat As String) As Boolean
        ' Matching is exact and case-sensitive on the trimmed text; anything not listed falls
        ' through to ModifyFormatToWorkWithExcelIfPossible.
        Select Case strFormat
            Case "d MMMM yyyy", "d MMMM yyyy HH:mm:ss", "d MMMM yyyy HH:mm"
                'Date formats
                Return True
            Case "dd/MM/yy HH:mm:ss", "dd/MM/yy HH:mm", "dd/MM/yyyy"
                'Date formats
                Return True
            Case "dddd", "MMMM", "yyyy"
                'Date formats
                Return True
            Case "HH:mm", "HH:mm:ss", "ddMMyyyy"
                'Date formats
                Return True
            Case "#,##0", "#,##0.00", "#0\%"
                'Number formats
                Return True
            Case "#0""%"""
                'Number formats
                Return True
            Case "£#,##0.00"
                'Number formats
                Return True
            Case "d"
                'Date formats
                Return True
            Case "0%"
                'Number formats
                Return True
            Case "True/False"
                'Flag formats
                Return True
            Case Else
                'We cannot make another judgement on the safety of it -> therefore we play it safe by assuming danger
                Return False
        End Select
    End Function

    Protected Overridable Function ModifyFormatToWorkWithExcelIfPossible(ByVal strFormat As String) As String
        Select Case strFormat
            ' Only these exact strings are rewritten; the stripped result is returned without a
            ' second whitelist check.
            Case "d MMMM yyyy HH:mm:ss.fff", "dd/MM/yy HH:mm:ss.fff", "HH:mm:ss.fff", "dd/MM/yyyy HH:mm:ss.fff"
                'Date formats - miliseconds not valid
                Return strFormat.Replace(".fff", "")
            Case "#0'%'"
                ' This gives #0"%", which is itself in the whitelist.
                Return strFormat.Replace("'", Chr(34)) 'Replaces apostrophe with "
            Case Else
                ' Nothing tells the caller that no usable format exists.
                Return vbNullString
        End Select
    End Function

    Protected Overridable Function SanitizeColumnTextFieldFormatCore(ByVal strFormat As String) As String
        ' Trim turns Nothing into an empty string, which no case matches, so the result is
        ' Nothing.
        strFormat = Trim(strFormat)

        If (IsTextFieldFormatInWhiteList(strFormat)) Then
            Return strFormat
        Else
            'Not a known "safe" format
            Return ModifyFormatToWorkWithExcelIfPossible(strFormat)
        End If

    End Function

#End Region

#Region "Shared Methods"

    Public Shared Function SanitizeColumnTextFieldFormat(ByVal strFormat As String) As String
        ' Routed through GetInstance so that an overriding instance's whitelist and rewrites
        ' apply.
        Return GetInstance().SanitizeColumnTextFieldFormatCore(strFormat)
    End Function


#End Region
End Class
