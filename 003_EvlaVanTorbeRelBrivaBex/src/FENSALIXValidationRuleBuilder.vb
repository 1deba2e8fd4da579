' Hosts a wizard that edits one validation rule row, using the dataset created in OnCreateDataSet.
' Initialise must run before OnWizardInitialise for its data source ID to reach the row, because
' OnWizardInitialise copies that ID only when the row has none. OnWizardInitialise then adds the
' filter step, the finish step and the final data-entry step, in that order. Read-only properties
' derived from the row decide whether the data source may change and whether controls lock for
' fixed rules.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXValidationRuleBuilder
    Inherits FENSALIXBaseDataEntryWizardForm

    Private m_uidDataSourceID As Guid? = Nothing
    Private m_ScreenContext As String = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property DataRow As FENSALIX_DataValidationRuleRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_DataValidationRuleRow)
        End Get
    End Property

    ' This function can be overriden in descendant forms to create a different type
    ' of DataSet
    Protected Overrides Sub OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs)

        e.DataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataValidationRuleDataSet)(Me)

    End Sub

    Public ReadOnly Property ScreenContext As String
        Get
            Return m_ScreenContext
        End Get
    End Property

    Public Sub Initialise(DataSourceID As Guid, ScreenContext As String)

        m_uidDataSourceID = DataSourceID

        Me.m_ScreenContext = ScreenContext

    End Sub

    Public Overrides Sub OnWizardInitialise()

        Me.Text = "Validation Rule Builder Wizard (" & FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(DataRow) & ")"

        ' A data source ID already on the row wins. The stored ID is applied only when the row
        ' lacks one, and it is still Nothing if Initialise was never called.
        If Not DataRow.DataSourceID.HasValue Then

            DataRow.DataSourceID = m_uidDataSourceID

        End If

        AddWizardStep(New FENSALIXValidationRuleBuilderStep_AddFilter())
        AddWizardStep(New FENSALIXValidationRuleBuilderStep_Finish())
        AddWizardStep(New FENSALIXDataEntryWizardFinalStep())

        MyBase.OnWizardInitialise()

    End Sub

    Public ReadOnly Property CanEditDataSource As Boolean
        Get
            ' Only a newly added row with no data source yet allows choosing one. A saved row, or
            ' one already tied to a source, is locked.
            If DataRow.RowState = DataRowState.Added Then
                If DataRow.DataSourceID IsNot Nothing Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As System.Collections.Generic.IEnumerable(Of System.Guid)
        Dim dr = DataRow
        If dr IsNot Nothing AndAlso dr.DataSourceID.HasValue Then
            Dim lstDataSourceIDs As New List(Of System.Guid) From {dr.DataSourceID.Value}

            Return lstDataSourceIDs
        Else
            ' Returns Nothing, not an empty list, when no data source is known.
            Return Nothing
        End If
    End Function

    Public ReadOnly Property ShouldDisableControlsForFixedValidationRule As Boolean
        Get
            If DataRow IsNot Nothing Then
                ' A missing IsFixed value counts as not fixed. Fixed rules lock controls
                ' everywhere except the development environment.
                If DataRow.IsFixed.GetValueOrDefault = True Then
                    If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment = False Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Get
    End Property
End Class
