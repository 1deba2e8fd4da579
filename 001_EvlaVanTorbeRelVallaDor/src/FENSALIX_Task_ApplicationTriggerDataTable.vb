Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Data
Imports System.Xml.Serialization
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class FENSALIX_Task_ApplicationTriggerDataTable
    Inherits baseFENSALIX_Task_ApplicationTriggerDataTable
    
    ''' <summary>
    ''' Callers should use FENSALIXObjectFactory; this constructor is marked obsolete to steer
    ''' them there.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Lets code build the table without the obsolete warning. The Boolean is never read.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New
    End Sub
    
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    
    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Task_ApplicationTriggerRow)
        Row.IsCAF = False
    End Sub
    
    ''' <summary>
    ''' Loads only the rows matching AppTriggerID and returns the first row's DataSourceID,
    ''' which is Nothing when stored as null. Throws FENSALIXTechnicalException when no row
    ''' matches.
    ''' </summary>
    Public Shared Function GetRelatedDataSourceID(ByVal AppTriggerID As Guid, ByVal UserProps As FENSALIXUserProps) As Guid?
        
        Dim DT As FENSALIX_Task_ApplicationTriggerDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationTriggerDataTable)()
        DT.UserProps = UserProps
        
        Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)
        DV.Columns.AddAllColumns(False, False)
        DV.Filters.SetColumnFilter(DT.ApplicationTriggerIDColumn, AppTriggerID)
        DT.TableAdapter.Load(DT, DV)
        
        If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
            Return DT(0).DataSourceID
        Else
            Throw New FENSALIXTechnicalException(String.Format("ApplicationTriggerID doesn't exist in this system ({0})", AppTriggerID.ToString))
        End If
    End Function
    
End Class
