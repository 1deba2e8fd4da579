' Data table for logged web errors, with a shared purge that deletes errors older than a given
' number of months. DeleteOlderData creates the table through the object factory and filters
' TimeUtc below UTC now minus the months. It then raises the adapter's timeout factor and runs a
' delete limited to that filter.
Imports System.Data

Public Class CCC_Web_ErrorDataTable
    Inherits baseCCC_Web_ErrorDataTable

    <System.Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Overloads Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional ByVal UserProps As CCCUserProps = Nothing)
        Dim oCccWebError As CCC_Web_ErrorDataTable = CCCObjectFactory.CreateObject(Of CCC_Web_ErrorDataTable)()
        oCccWebError.UserProps = UserProps
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(oCccWebError)
        With dv
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(oCccWebError.TimeUtcColumn, CCCDateTimeLibrary.UtcNow.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
        End With

        ' The factor only goes up: a configured 4 becomes 10, while 15 stays 15.
        Const minimumCommandTimeoutFactor As Single = 10
        Dim originalCommandTimeoutFactor As Single = oCccWebError.TableAdapter.CommandTimeoutFactor
        oCccWebError.TableAdapter.CommandTimeoutFactor = Math.Max(originalCommandTimeoutFactor, minimumCommandTimeoutFactor)

        oCccWebError.TableAdapter.Delete(oCccWebError, dv)
    End Sub

End Class
