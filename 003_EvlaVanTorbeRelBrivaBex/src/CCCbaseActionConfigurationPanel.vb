' Base panels for editing a task step's action data. InitialisePanel records the step row and its
' dataset, clears cached action data, runs the overridable Initialise, applies standard appearance
' and copies action data into the controls. All of this runs with IsInitialising set, so
' ActionDataChanged is not raised. ValidatePanel goes the other way: controls into action data,
' action data into the step row, then validation. The generic subclass creates typed action data
' lazily from the row's XML and serialises it back.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCbaseActionConfigurationPanel

#Region "Events"

    Public Event ActionDataChanged As EventHandler

    Public Overridable Sub OnActionDataChanged()
        ' Loading saved values into controls during InitialisePanel is therefore not reported as a
        ' user change.
        If Not IsInitialising Then RaiseEvent ActionDataChanged(Me, New EventArgs)
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property IsInitialising() As Boolean
        Get
            Return m_blnIsInitialising
        End Get
    End Property
    Private m_blnIsInitialising As Boolean


    Public ReadOnly Property ConfiguredTaskDataSet() As CCCConfiguredTaskDataSet
        Get
            Return m_TaskDataSet
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskRow As CCC_Task_ConfiguredTaskRow
        Get
            ' This returns the first Task row. It is Nothing when the dataset is absent, is not a
            ' configured task dataset, or has no Task rows.
            If (m_TaskDataSet IsNot Nothing) AndAlso (m_TaskDataSet.Task.Count > 0) Then
                Return m_TaskDataSet.Task(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_TaskDataSet As CCCConfiguredTaskDataSet

    Public ReadOnly Property ConfiguredTaskStepRow As CCC_Task_ConfiguredTask_StepRow
        Get
            Return m_ConfiguredTaskStepRow
        End Get
    End Property

    Private m_ConfiguredTaskStepRow As CCC_Task_ConfiguredTask_StepRow

    Public ReadOnly Property ApplicationActionRow As CCC_Task_ApplicationActionRow
        Get
            Return m_ApplicationActionRow
        End Get
    End Property

    Private m_ApplicationActionRow As CCC_Task_ApplicationActionRow

    Public ReadOnly Property TaskType As TaskTriggerType
        Get
            If ConfiguredTaskRow Is Nothing Then
                ' Nothing from an enum-typed property is the enum's zero value. A missing task row
                ' and a null TriggerTypeID therefore give the same result.
                Return Nothing
            Else
                Return ConfiguredTaskRow.TriggerTypeID.GetValueOrDefault()
            End If
        End Get
    End Property

    Public ReadOnly Property ActionData() As CCCbaseActionData
        Get
            Return m_ActionData
        End Get
    End Property

    Protected m_ActionData As CCCbaseActionData

    Public Property IsPanelReadonly() As Boolean
        Get
            Return _IsPanelReadonly
        End Get
        Set(value As Boolean)
            _IsPanelReadonly = value
        End Set
    End Property
    Private _IsPanelReadonly As Boolean

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub


#Region "Initialising"

    Public Sub InitialisePanel(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        Try
            ' The flag is cleared in Finally, so a failed initialisation still leaves it False.
            m_blnIsInitialising = True
            m_ConfiguredTaskStepRow = TaskStepRow
            m_TaskDataSet = TryCast(TaskStepRow.Table.DataSet, TorbeRel.VallaDor.FENSALIXConfiguredTaskDataSet)
            ' Clearing the cache makes the typed ActionData property read the new row's XML on its
            ' next access.
            m_ActionData = Nothing

            Initialise(TaskStepRow)

            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

            Try
                CopyValuesFromActionDataIntoControls()
            Catch ex As Exception
                ' Failures from a subclass's control loading are rethrown as a business exception
                ' with context, keeping the original as the inner exception.
                Throw New TorbeRel.VallaDor.FENSALIXBusinessException("An error occurred loading Action Data into Configuration Details Form: " & ex.Message, ex)
            End Try
        Catch ex As Exception
            Throw
        Finally
            m_blnIsInitialising = False
        End Try
    End Sub


    Public Overridable Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
    End Sub

    Protected Overridable Sub CopyValuesFromActionDataIntoControls()
    End Sub

#End Region

#Region "Saving"

    Public Overridable Function ValidatePanel() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
        ' The order matters: control values must reach the action data before it is serialised
        ' into the row, and validation then runs on that data.
        CopyValuesFromControlsIntoActionData()
        StoreActionDataInRow()
        Dim RuleList As CCCBrokenRulesList = New CCCBrokenRulesList
        ' The base ActionData property never creates data, so the list stays empty if nothing has
        ' created it.
        If ActionData IsNot Nothing Then RuleList.AppendRules(ActionData.Validate(m_ConfiguredTaskStepRow))

        Return RuleList
    End Function

    Protected Overridable Sub StoreActionDataInRow()
    End Sub

    Protected Overridable Sub CopyValuesFromControlsIntoActionData()
    End Sub

#End Region
End Class


Public Class CCCbaseActionConfigurationPanel(Of T As {CCCbaseActionData, New})
    Inherits CCCbaseActionConfigurationPanel

    Public Sub New()
    End Sub
    ''' <summary>
    ''' This is Shadows, not Overrides: calls through a base-typed reference read the field directly
    ''' and skip the lazy creation below.
    ''' </summary>
    Public Shadows ReadOnly Property ActionData() As T
        Get
            If m_ActionData Is Nothing Then
                ' Len of Nothing is 0, so a null or empty ActionData string gives a fresh default
                ' T.
                If Len(ConfiguredTaskStepRow.ActionData) = 0 Then
                    m_ActionData = New T
                Else
                    Try
                        m_ActionData = FENSALIXActionDataLibrary(Of T).GetActionFromXML(ConfiguredTaskStepRow.ActionData)
                    Catch ex As Exception
                        ' When parsing fails, a default T is cached (any error creating it is
                        ' ignored) and the parse exception is rethrown. The next access returns
                        ' that default instead of retrying the XML.
                        Try
                            m_ActionData = New T
                        Catch
                        End Try
                        Throw
                    End Try
                End If
            End If
            Return m_ActionData
        End Get
    End Property

    Protected Overrides Sub StoreActionDataInRow()
        ' Created action data is serialised into the row. Otherwise an empty string is normalised
        ' to Nothing, and non-empty XML is left untouched.
        If m_ActionData IsNot Nothing Then
            ConfiguredTaskStepRow.ActionData = FENSALIXActionDataLibrary(Of T).GetXMLFromAction(ActionData)
        ElseIf Len(ConfiguredTaskStepRow.ActionData) = 0 Then
            ConfiguredTaskStepRow.ActionData = Nothing
        End If
    End Sub

End Class
