Option Explicit On
Option Strict On
Option Infer Off

#Region "Imports"

Imports System
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.MathS
#End Region

Public Class FENSALIX_Maths_NumberListDataTable
    Inherits baseFENSALIX_Maths_NumberListDataTable

#Region "Table Constructors - Does not initialise with any data - Should be created via the FENSALIXObjectFactory"
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    'Table does not exist in the dataset, therefore create the table without adding it to the dataset
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
#End Region

#Region "Class Events"
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
#End Region

End Class
