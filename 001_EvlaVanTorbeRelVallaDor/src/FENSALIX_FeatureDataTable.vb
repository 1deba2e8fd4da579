''' <summary>
''' Reports whether a feature is enabled. It loads only the feature rows whose Code equals the given
''' value, selecting just FeatureID, Code and EncryptedEnabledKey, and returns True only when the
''' first loaded row's Code equals the string that FENSALIXDataEncryption.AESDecryptString produces
''' from its EncryptedEnabledKey. When no rows load, the result is False. In DEBUG builds the
''' parameterless constructor is marked obsolete to steer creation to FENSALIXObjectFactory, and the
''' protected Boolean overload does not raise that warning.
''' </summary>
Public Class FENSALIX_FeatureDataTable
    Inherits baseFENSALIX_FeatureDataTable

#Region "FENSALIXTypedDataTableBase Implementation"

#If DEBUG Then
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
#Else
    Public Sub New()
#End If
    End Sub
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub
    Public Overloads Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub
#End Region

    Public Shared Function IsFeatureEnabled(ByVal Code As String) As Boolean
        Dim dt As FENSALIX_FeatureDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FeatureDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        dv.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {dt.FeatureIDColumn, dt.CodeColumn, dt.EncryptedEnabledKeyColumn})
        dv.Filters.SetColumnFilter(dt.CodeColumn, Code)
        dt.TableAdapter.Load(dt, dv)
        If dt.Rows.Count > 0 Then
            For Each row As FENSALIX_FeatureRow In dt.Select()
                If row.Code = FENSALIXDataEncryption.AESDecryptString(row.EncryptedEnabledKey) Then
                    Return True
                End If
                Return False
            Next
            Return False
        Else
            Return False
        End If
    End Function

End Class
