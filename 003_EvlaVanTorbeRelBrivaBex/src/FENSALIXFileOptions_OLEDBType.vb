' Binds the first import definition row of a wizard to a connection string editor for OLE DB style
' import sources. The caller sets ConnectionTypeReadonlyOverride, then calls Initialise with the
' wizard. After that, ReadData copies row fields into the editor and StoreData writes the editor's
' selected connection type back into the row. Both data methods fail through CheckIsInitialised
' until Initialise has run.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFileOptions_OLEDBType

    ''' <summary>
    ''' Only takes effect if set before Initialise, which copies it once into the editor.
    ''' </summary>
    Public Property ConnectionTypeReadonlyOverride As Boolean = False

    Private m_Wizard As ICCCImportDefinitionBuilderWizard = Nothing

    ''' <summary>
    ''' Guarded by Created so the property can be used before the control exists: reads then return
    ''' False and writes are dropped.
    ''' </summary>
    Public Property ShowRequiredFieldsAsOptional As Boolean
        Get
            If Me.Created Then
                Return Me.ctlConnectionStringEditor.ShowRequiredFieldsAsOptional
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Me.Created Then
                Me.ctlConnectionStringEditor.ShowRequiredFieldsAsOptional = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Must precede ReadData and StoreData; a Nothing wizard is rejected before any state changes.
    ''' </summary>
    Public Sub Initialise(ByVal Wizard As ICCCImportDefinitionBuilderWizard)
        FENSALIXCheck.CheckNotNothing(Wizard, "Wizard")

        Me.m_Wizard = Wizard
        Me.ctlConnectionStringEditor.ConnectionTypeReadonlyOverride = Me.ConnectionTypeReadonlyOverride

    End Sub

    Private Sub CheckIsInitialised()
        FENSALIXCheck.CheckCondition(Me.m_Wizard IsNot Nothing, "Initialise() not called")
    End Sub

    Public Sub ReadData()
        Me.CheckIsInitialised()

        ' Only the first definition row is used, so at least one row must exist.
        Dim row As FENSALIX_FileImportDefinitionRow = Me.m_Wizard.ImportDefinition.ImportDefinition(0)

        ' With no stored source type, the editor gets the same blank Custom setup as the failure
        ' path.
        If row.ImportSourceType.HasValue Then
            Try
                Me.ctlConnectionStringEditor.SetParameters( _
                    row.ImportSourceType.GetValueOrDefault().ToString(), _
                    row.OLEDBCustomConnectionString, _
                    row.OLEDBDataSource, _
                    row.FileNameFormat, _
                    row.OLEDBDatabaseName, _
                    row.OLEDBTrustedAuth.GetValueOrDefault(), _
                    row.OLEDBUser, _
                    row.OLEDBPassword, _
                    row.IncludesRowHeader.GetValueOrDefault())
            Catch ex As Exception
                ' Any failure while applying stored values resets the editor to a blank Custom
                ' connection instead of propagating.
                Me.ctlConnectionStringEditor.SetParameters( _
                    "Custom", _
                    "", "", "", "", _
                    False, _
                    "", "", False)

            End Try
        Else
            Me.ctlConnectionStringEditor.SetParameters( _
                    "Custom", _
                    "", "", "", "", _
                    False, _
                    "", "", False)
        End If

    End Sub

    Public Sub StoreData()
        Me.CheckIsInitialised()

        Dim row As FENSALIX_FileImportDefinitionRow = Me.m_Wizard.ImportDefinition.ImportDefinition(0)

        ' Nothing means no connection type is selected, and the else branch clears every stored
        ' connection field.
        Dim ct As CCCOLEDBBaseConnectionType = Me.ctlConnectionStringEditor.SelectedConnectionType
        If ct IsNot Nothing Then
            row.ImportSourceType = CCCOLEDBConnectionLibrary.GetImportSourceType(ct.ConnectionTypeKey)
            ' Len returns 0 for both Nothing and "", so either becomes Nothing in the row; a
            ' DataSource of "" is stored as Nothing.
            If ct.IsConnectionStringManuallyEditable AndAlso Len(ct.ConnectionString) > 0 Then
                row.OLEDBCustomConnectionString = ct.ConnectionString
            Else
                row.OLEDBCustomConnectionString = Nothing
            End If
            If Len(ct.DataSource) > 0 Then
                row.OLEDBDataSource = ct.DataSource
            Else
                row.OLEDBDataSource = Nothing
            End If
            If Len(ct.DatabaseName) > 0 Then
                row.OLEDBDatabaseName = ct.DatabaseName
            Else
                row.OLEDBDatabaseName = Nothing
            End If
            row.OLEDBTrustedAuth = ct.UseTrustedConnection
            If Len(ct.Username) > 0 Then
                row.OLEDBUser = ct.Username
            Else
                row.OLEDBUser = Nothing
            End If
            If Len(ct.Password) > 0 Then
                row.OLEDBPassword = ct.Password
            Else
                row.OLEDBPassword = Nothing
            End If
            If Len(ct.Password) > 0 Then
                row.OLEDBPassword = ct.Password
            Else
                row.OLEDBPassword = Nothing
            End If
            row.IncludesRowHeader = ct.FileContainsRowHeader
            ' The mask is kept only for file-based sources, so switching to another source type
            ' clears an earlier mask.
            If ct.IsDataSourceAFile Then
                row.FileNameFormat = ct.DataSourceFileNameMask
            Else
                row.FileNameFormat = Nothing
            End If
        Else
            ' nothing
            row.ImportSourceType = Nothing
            row.OLEDBCustomConnectionString = Nothing
            row.OLEDBDataSource = Nothing
            row.OLEDBDatabaseName = Nothing
            row.OLEDBTrustedAuth = Nothing
            row.OLEDBUser = Nothing
            row.OLEDBPassword = Nothing
            row.FileNameFormat = Nothing
            ' False, not Nothing: the file type panel reads this flag through Value.
            row.IncludesRowHeader = False
        End If

    End Sub

    ''' <summary>
    ''' Called when the user selects a connection type from the drop-down
    ''' </summary>
    Public Sub OnConnectionTypeValueChanged(ByVal e As CCCOLEDBConnectionTypeChangesArgs)
        Me.ctlConnectionStringEditor.OnConnectionTypeValueChanged(e)
    End Sub
End Class
