' Runs one step of an import wizard as a user control. It shows the import source, hosts an option
' panel chosen by name from the import definition, and offers a combo for the import behaviour.
' Initialise must run first: it stores the session and controller, fills the source label, creates
' or reuses the option panel, and only then fills the combo, because the combo reads behaviour
' data already stored on that panel. Rows 0 and 1 of pnlImportOptions are collapsed to zero height
' when the source or the behaviour group is hidden. ValidatePanel and StoreData call the option
' panel first and then check or write the chosen behaviour, and combo changes are raised again as
' ValuesUpdated.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizardStep_ImportOptionPanelUnit

    Private _MyImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController
    Private _MyImportSession As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession
    Private _ImportOptionPanel As CCCbaseImportWizard_OptionPanel
    ''' <summary>
    ''' Defaults to True and is overwritten by Initialise. It decides both the source label text and
    ''' the height of row 0, and is copied to the option panel.
    ''' </summary>
    Private m_blnShouldShowSourceLabel As Boolean = True

    Public Event ValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Called from the combo's SelectedValueChanged handler with the combo as sender. An override
    ''' must call this base method, or ValuesUpdated is not raised.
    ''' </summary>
    Protected Overridable Sub OnValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ValuesUpdated(sender, e)
    End Sub

    Public Property MyImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController
        Get
            Return _MyImportController
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController)
            _MyImportController = Value
        End Set
    End Property

    Public Property MyImportSession As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession
        Get
            Return _MyImportSession
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession)
            _MyImportSession = Value
        End Set
    End Property

    Public Property ImportOptionPanel As CCCbaseImportWizard_OptionPanel
        Get
            Return _ImportOptionPanel
        End Get
        Set(ByVal Value As CCCbaseImportWizard_OptionPanel)
            _ImportOptionPanel = Value
        End Set
    End Property

    ''' <summary>
    ''' The combo holds friendly names, so spaces are stripped before converting to the enum; a
    ''' value "A B" is passed as "AB". A selection is needed: with none, SelectedValue is Nothing
    ''' and ToString fails, which is why ValidatePanel checks for a blank value before StoreData
    ''' reads this.
    ''' </summary>
    Public ReadOnly Property SelectedImportBehaviour() As EvlaVan.TorbeRel.VallaDor.ImportBehaviour
        Get
            Return EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of EvlaVan.TorbeRel.VallaDor.ImportBehaviour)(Me.cboImportBehaviour.SelectedValue.ToString.Replace(" ", ""))
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition As EvlaVan.TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet
        Get
            ' Returns Nothing while no controller is set, yet CreatePanel and SetupCombos index
            ' the result directly, so the controller must be assigned before they run.
            Return Me.MyImportController?.ImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' Shows the source by default.
    ''' </summary>
    Public Sub Initialise(ByVal Session As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession, ByVal ImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController)
        Me.Initialise(Session, ImportController, True)
    End Sub

    ''' <summary>
    ''' Order matters. CreatePanel must run before SetupCombos, which reads the panel's ImportData,
    ''' and the panel must be initialised before SetupImportBehavioursControls reads its
    ''' ShouldShowImportBehaviourGroupControls flag.
    ''' </summary>
    Public Overridable Sub Initialise(ByVal Session As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession _
                                      , ByVal ImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController _
                                      , ByVal ShouldShowSource As Boolean)
        Me.MyImportController = ImportController
        Me.MyImportSession = Session
        Me.m_blnShouldShowSourceLabel = ShouldShowSource

        SetupFilePath()

        CreatePanel()

        ' The panel stays Nothing when the definition names no panel or the factory returns none.
        If Me.ImportOptionPanel IsNot Nothing Then
            Me.ImportOptionPanel.Initialise(Session, ImportController)
            Me.ImportOptionPanel.ShouldShowSource = Me.m_blnShouldShowSourceLabel
        End If

        SetupCombos()
        SetupImportBehavioursControls()
        SetupSourceControl()
    End Sub


    ''' <summary>
    ''' The caption is chosen in order: SourceCaption, then Source, then "Unknown". When the source
    ''' is hidden the label is left as it is, and SetupSourceControl collapses its row.
    ''' </summary>
    Private Sub SetupFilePath()
        If m_blnShouldShowSourceLabel Then
            If Me.MyImportController.SourceCaption IsNot Nothing Then
                Me.lblImportSource.Text = String.Format("Source: {0}", Me.MyImportController.SourceCaption)
            ElseIf Me.MyImportController.Source IsNot Nothing Then
                Me.lblImportSource.Text = String.Format("Source: {0}", Me.MyImportController.Source)
            Else
                Me.lblImportSource.Text = String.Format("Source: {0}", "Unknown")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row 1 holds the behaviour group. It is hidden only when a panel exists and asks for it to be
    ''' hidden; with no panel it stays auto-sized.
    ''' </summary>
    Private Sub SetupImportBehavioursControls()
        If Me.ImportOptionPanel IsNot Nothing AndAlso Me.ImportOptionPanel.ShouldShowImportBehaviourGroupControls Then
            Me.pnlImportOptions.RowStyles(1).SizeType = SizeType.AutoSize
        ElseIf Me.ImportOptionPanel IsNot Nothing AndAlso Not Me.ImportOptionPanel.ShouldShowImportBehaviourGroupControls Then
            Me.pnlImportOptions.RowStyles(1).SizeType = SizeType.Absolute
            Me.pnlImportOptions.RowStyles(1).Height = 0
        Else
            Me.pnlImportOptions.RowStyles(1).SizeType = SizeType.AutoSize
        End If
    End Sub

    ''' <summary>
    ''' Row 0 holds the source label.
    ''' </summary>
    Private Sub SetupSourceControl()
        If m_blnShouldShowSourceLabel Then
            Me.pnlImportOptions.RowStyles(0).SizeType = SizeType.AutoSize
        Else
            Me.pnlImportOptions.RowStyles(0).SizeType = SizeType.Absolute
            Me.pnlImportOptions.RowStyles(0).Height = 0
        End If
    End Sub

    ''' <summary>
    ''' Repeats until pnlOptions is empty, each pass taking and disposing its first child.
    ''' </summary>
    Private Sub RemoveOldPanels()
        Do Until Me.pnlOptions.Controls.Count = 0
            Dim MyControl As Control = Me.pnlOptions.Controls.Item(0)
            Me.Controls.Remove(MyControl)
            MyControl.Dispose()
        Loop
    End Sub

    Private Sub CreatePanel()
        ' Reads only the first row of the definition table. A blank panel name hides grpOptions
        ' and leaves ImportOptionPanel as it was.
        If FENSALIXBlankLibrary.IsBlank(Me.MyImportDefinition.ImportDefinition(0).ImportOptionPanelName) = False Then
            ' The factory returns a new instance each call. It is compared by type with any panel
            ' already shown, so a repeated Initialise keeps the earlier panel.
            Me.ImportOptionPanel = FENSALIXImportOptionPanelFactory.CreatePanel(Me.MyImportDefinition.ImportDefinition(0).ImportOptionPanelName)

            If Me.ImportOptionPanel IsNot Nothing Then
                ' Remove any existing panels that are no longer the correct type
                Dim existingPanel As CCCbaseImportWizard_OptionPanel = Nothing
                If pnlOptions.Controls.Count > 0 Then
                    existingPanel = TryCast(pnlOptions.Controls.Item(0), CCCbaseImportWizard_OptionPanel)

                    If existingPanel IsNot Nothing Then
                        If existingPanel.GetType IsNot Me.ImportOptionPanel.GetType Then
                            ' Previous panel was of a different type - remove it!
                            RemoveOldPanels()
                        Else
                            ' We can reuse the existing panel!
                            Me.ImportOptionPanel.Dispose()
                            ' The new instance is discarded and the shown one kept, so its
                            ' ImportData from an earlier visit survives for SetupCombos to
                            ' restore.
                            Me.ImportOptionPanel = existingPanel
                        End If
                    Else
                        ' Remove any potential 'generic' control that might have been added to the UI
                        RemoveOldPanels()
                    End If
                End If

                ' If control collection is empty then there is no existing option panel in the UI hence we create/use a new one!
                If pnlOptions.Controls.Count = 0 Then
                    ' Runs for a first visit or after RemoveOldPanels has emptied the container.
                    pnlOptions.Controls.Add(Me.ImportOptionPanel)
                    Me.ImportOptionPanel.Dock = DockStyle.Fill
                End If
            End If
        Else
            Me.grpOptions.Visible = False
        End If
    End Sub

    Private Sub SetupCombos()
        Me.cboImportBehaviour.Items.Clear()

        ' A null flag counts as False, which gives a single-entry, disabled combo.
        If Me.MyImportDefinition.ImportDefinition(0).AllowUserToChangeImportBehaviour.GetValueOrDefault() Then

            ' AllowedImportBehaviours is a comma-separated list. It is converted to friendly names
            ' and split on commas, and the loop below trims each entry.
            Dim ImportBehaviours As String() = EvlaVan.TorbeRel.VallaDor.CCCStringLibrary.ChangeNameToFriendlyName(Me.MyImportDefinition.ImportDefinition(0).AllowedImportBehaviours).Split(CChar(","))
            Dim ImportBehaviourText As String = ""
            Dim CurrentImportBehaviourString As String = ""
            Dim CurrentImportBehaviourText As String = ""

            ' If reading the default behaviour throws, the text stays empty and no allowed entry
            ' can match it.
            Try
                ImportBehaviourText = Me.MyImportDefinition.ImportDefinition(0).ImportBehaviour.ToString
            Catch ex As Exception
                ImportBehaviourText = ""
            End Try

            Dim strArray As New List(Of String)
            Dim BehaviourString As String
            For Each BehaviourString In ImportBehaviours
                BehaviourString = BehaviourString.Trim()
                strArray.Add(BehaviourString)
                ' Matches each trimmed entry against the friendly form of the definition's
                ' default; if entries repeat, the last match wins.
                If BehaviourString = EvlaVan.TorbeRel.VallaDor.CCCStringLibrary.ChangeNameToFriendlyName(ImportBehaviourText) Then
                    CurrentImportBehaviourString = BehaviourString
                End If
            Next

            ImportBehaviours = strArray.ToArray

            ' Builds a one-column table named "ImportBehaviour", used as both the display member
            ' and the value member below.
            Dim currentImportBehaviour As EvlaVan.TorbeRel.VallaDor.FENSALIXLookup = FENSALIXLookupFactory.GetSimpleLookup("ImportBehaviour", ImportBehaviours)

            Me.cboImportBehaviour.DataSource = currentImportBehaviour.DataTable
            Me.cboImportBehaviour.DisplayMember = "ImportBehaviour"
            Me.cboImportBehaviour.ValueMember = "ImportBehaviour"

            ' Selection order: first the behaviour stored on a reused panel, then the definition
            ' default; otherwise the combo keeps whatever the binding selected.
            If Me.ImportOptionPanel IsNot Nothing AndAlso Me.ImportOptionPanel.ImportData IsNot Nothing Then
                ' We have an import panel that has information stored (from previous iteration) that has a 'Stored' Import Behaviour
                Me.cboImportBehaviour.SelectedValue = EvlaVan.TorbeRel.VallaDor.CCCStringLibrary.ChangeNameToFriendlyName(Me.ImportOptionPanel.ImportData.ImportBehaviour.ToString)
            ElseIf Len(CurrentImportBehaviourString) > 0 Then
                ' A failure to select is ignored, leaving the binding's own selection.
                Try
                    Me.cboImportBehaviour.SelectedValue = CurrentImportBehaviourString
                Catch ex As Exception

                End Try
            End If
        Else
            ' Offers only the definition's behaviour and locks the combo.
            Dim currentImportBehaviour As EvlaVan.TorbeRel.VallaDor.FENSALIXLookup = FENSALIXLookupFactory.GetSimpleLookup("ImportBehaviour", New String() {FENSALIXStringLibrary.ChangeNameToFriendlyName(Me.MyImportDefinition.ImportDefinition(0).ImportBehaviour.ToString)})

            Me.cboImportBehaviour.DataSource = currentImportBehaviour.DataTable
            Me.cboImportBehaviour.DisplayMember = "ImportBehaviour"
            Me.cboImportBehaviour.ValueMember = "ImportBehaviour"

            Me.cboImportBehaviour.Enabled = False
        End If

        ' Removing the handler before adding it keeps repeated Initialise calls from attaching it
        ' twice.
        If Me.cboImportBehaviour.Enabled Then
            RemoveHandler Me.cboImportBehaviour.SelectedValueChanged, AddressOf Me.cboImportBehaviour_SelectedValueChanged
            AddHandler Me.cboImportBehaviour.SelectedValueChanged, AddressOf Me.cboImportBehaviour_SelectedValueChanged
        End If

    End Sub

    ''' <summary>
    ''' Gathers the option panel's rules first, then adds the blank-behaviour rule; an empty list
    ''' means the step is valid.
    ''' </summary>
    Public Overridable Function ValidatePanel() As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Dim objBrokenRules As New EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList

        If Me.ImportOptionPanel IsNot Nothing Then
            objBrokenRules.AppendRules(Me.ImportOptionPanel.ValidatePanel)
        End If

        If EvlaVan.TorbeRel.VallaDor.FENSALIXBlankLibrary.IsBlank(Me.cboImportBehaviour.SelectedValue) Then
            objBrokenRules.Add("Import Behaviour cannot be left blank.")
        End If

        Return objBrokenRules
    End Function

    ''' <summary>
    ''' The panel stores its own data first, and its ImportData must then exist to take the
    ''' behaviour. The controller is updated whether or not there is a panel.
    ''' </summary>
    Public Overridable Sub StoreData()
        If Me.ImportOptionPanel IsNot Nothing Then
            Me.ImportOptionPanel.StoreData()
            Me.ImportOptionPanel.ImportData.ImportBehaviour = SelectedImportBehaviour
        End If

        Me.MyImportController.UpdateImportBehaviour(SelectedImportBehaviour)
    End Sub

    ''' <summary>
    ''' Forwards the change with the combo as sender.
    ''' </summary>
    Private Sub cboImportBehaviour_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        OnValuesUpdated(Me.cboImportBehaviour, New System.EventArgs)
    End Sub
End Class
