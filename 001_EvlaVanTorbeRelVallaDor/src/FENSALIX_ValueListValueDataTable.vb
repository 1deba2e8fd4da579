Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIX_ValueListValueDataTable
    Inherits baseFENSALIX_ValueListValueDataTable

    <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

#Region "Properties "

#End Region

#Region "Methods"

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Call the base class function.
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Override this function to set custom default values for specific columns.
    ''' </summary>
    ''' <remarks>Do not make direct calls to this function.</remarks>
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_ValueListValueRow)

        ' IsEnabled - default to True
        Row.IsEnabled = True

    End Sub

    ''' <summary>
    ''' Validates business rules specific to this row.
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks>This subroutine should use the BrokenRules property
    ''' to keep a list of broken business rules.</remarks>
    Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_ValueListValueRow)

        ' Base rules run first. ValueDescription is then derived from Description, falling back to
        ' Value.
        MyBase.CustomValidateRow(Row)

        ' Use Description as ValueDescription if it is available. Otherwise, use value
        If Len(Row.Description) > 0 Then
            ' Len of Nothing is 0. For example, Description "" and Value "A" give "A". When both
            ' are empty, ValueDescription is left unchanged.
            Row.ValueDescription = Row.Description
        ElseIf Len(Row.Value) > 0 Then
            Row.ValueDescription = Row.Value
        End If

    End Sub
#End Region


End Class
