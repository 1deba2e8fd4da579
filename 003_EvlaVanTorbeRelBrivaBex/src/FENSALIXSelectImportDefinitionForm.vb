' Dialog for choosing import source settings through an embedded import source panel. Initialise
' must run before the form is shown. It stores the session, list and definition, then seeds the
' panel from the definition's first ImportDefinition row, or with Nothing when there is no row. OK
' asks the panel to add its current settings to the stored import list, and the form closes only
' when no broken rules come back.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSelectImportDefinitionForm

#Region " Declarations "

    Private m_ImportList As FENSALIXImportList = Nothing
    Private m_ImportSession As FENSALIXImportSession = Nothing
    Private m_ImportDefinition As FENSALIXFileImportDefinitionDataSet = Nothing

#End Region '=================================================================================================

#Region " Public Procedures "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
    End Sub

    Public Sub Initialise(ByVal ImportSession As FENSALIXImportSession, _
    ByVal ImportList As FENSALIXImportList, _
    ByVal SelectedImportDefinition As FENSALIXFileImportDefinitionDataSet)

        FENSALIXCheck.CheckNotNothing(ImportSession, "ImportSession")
        FENSALIXCheck.CheckNotNothing(ImportList, "ImportList")
        FENSALIXCheck.CheckNotNothing(SelectedImportDefinition, "SelectedImportDefinition")

        Me.m_ImportList = ImportList
        Me.m_ImportSession = ImportSession
        Me.m_ImportDefinition = SelectedImportDefinition

        ' An empty ImportDefinition table starts the panel with no definition, instead of reading
        ' row 0.
        With SelectedImportDefinition
            If .ImportDefinition.Rows.Count > 0 Then
                InitialiseImportSourcePanel(.ImportDefinition(0))
            Else
                InitialiseImportSourcePanel(Nothing)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the data set passed to Initialise; nothing in this form replaces it.
    ''' </summary>
    Public ReadOnly Property SelectedImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get
            Return m_ImportDefinition
        End Get
    End Property

    Private ReadOnly Property SelectedConnectionType As CCCOLEDBBaseConnectionType
        Get
            Return FensalixImportSourcePanel1.SelectedConnectionType
        End Get
    End Property

#End Region '=================================================================================================

#Region " Private Procedures "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim BrokenRules As FENSALIXBrokenRulesList = FensalixImportSourcePanel1.AddCurrentSettingsToImportList(Me.m_ImportSession, Me.m_ImportList)

        ' A Nothing result is treated the same as a fully valid one, so the form closes with OK.
        If BrokenRules IsNot Nothing Then
            If BrokenRules.IsAllValid = False Then
                FENSALIXMessagePresentation.ShowValidationMessage(BrokenRules, Me, Me.btnOK)
                ' Setting DialogResult back to None and returning before Close keeps the dialog
                ' open, so the user can correct the reported settings.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Return
            End If
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A Nothing row leads to InitialiseForImportDefinition(Nothing); otherwise the panel is seeded
    ''' by the definition's ID rather than by the row itself.
    ''' </summary>
    Private Sub InitialiseImportSourcePanel(ByVal row As FENSALIX_FileImportDefinitionRow)
        If row Is Nothing Then
            FensalixImportSourcePanel1.InitialiseForImportDefinition(Nothing)
            Return
        End If

        Dim ImportDefinitionID As Guid = row.FileImportDefinitionID.Value

        FensalixImportSourcePanel1.InitialiseForImportID(ImportDefinitionID)
    End Sub

#End Region '=================================================================================================

End Class
