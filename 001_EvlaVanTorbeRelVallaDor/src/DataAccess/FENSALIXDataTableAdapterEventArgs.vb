' Carries event data that pairs a set of data rows with the FENSALIXDataTable they belong to; both
' values are set once by the constructor.
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.HttpUtility
Imports EvlaVan.Framework.LightweightBaseClass

Namespace DataAccess

  Public Class FENSALIXDataTableAdapterEventArgs
    Inherits EventArgs
    Public Property Rows() As DataRow()
    Public Property DataTable() As FENSALIXDataTable

    Public Sub New(ByVal Rows() As DataRow, ByVal DataTable As FENSALIXDataTable)
      Me.Rows = Rows
      Me.DataTable = DataTable
    End Sub

  End Class


End Namespace
