' Implements the wizard step that edits an import definition's single line format. On arrival it
' discards any earlier panel and builds one that matches the import source type (OLEDB, XML, or
' the default layout). It then binds that panel to the first live line format row, adding a row if
' there is none. Forward validation gathers broken rules from the tables and the panel, and on
' success trims the table to one live row. Cancel clears OLEDB settings when the source is not
' OLEDB.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCImportDefinitionBuilderStep_SingleLineFormat
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region " Wizard Driver Properties "

    Public ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property


    Public ReadOnly Property MyImportDefinition() As CCCFileImportDefinitionDataSet
        Get
            Return MyWizard.ImportDefinition
        End Get
    End Property

    Public Property LineFormatPanelControl() As Control

    Public ReadOnly Property LineFormatPanel() As ICCCLineFormatPanel
        Get
            Return CType(Me.LineFormatPanelControl, ICCCLineFormatPanel)
        End Get
    End Property
    Private ReadOnly Property IsOLEDBType() As Boolean
        Get
            ' Reads the first import definition row; a null source type falls back to the enum's
            ' default value.
            Return CCCImportSession.CheckIsImportSourceTypeOLEDBType(MyImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault())
        End Get
    End Property

    Private ReadOnly Property IsXMLType() As Boolean
        Get
            Return MyImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault() = ImportSourceType.XML
        End Get
    End Property

#End Region

    Private Sub StoreData()
        For Each rowLF As CCC_FileImportDefinition_LineFormatRow In MyImportDefinition.LineFormats
            ' Deleted rows are skipped because reading or writing fields of a deleted DataRow
            ' throws; the OLEDB method and source are cleared only when the source type is not
            ' OLEDB.
            If rowLF.RowState <> DataRowState.Deleted AndAlso Not IsOLEDBType Then
                rowLF.OLEDBMethod = Nothing
                rowLF.OLEDBSource = Nothing
            End If
        Next
    End Sub
#Region " Cancel Handler "

    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        StoreData()
    End Sub

#End Region

#Region " Arrive Handler "

    ''' <summary>
    ''' Handler which recreates the line format panel and initialises it with the first line format row
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Clearing Controls brings the count to zero so EnsurePanelIsCreated builds a new panel,
        ' letting the panel type follow a source type changed since the last visit.
        If Me.LineFormatPanelControl IsNot Nothing Then
            Me.Controls.Clear()
            LineFormatPanelControl.Dispose()
            LineFormatPanelControl = Nothing
        End If

        EnsurePanelIsCreated()

        Dim rowLineFormat As CCC_FileImportDefinition_LineFormatRow
        ' Set up the Line Format
        Dim rowLFs() As CCC_FileImportDefinition_LineFormatRow = MyImportDefinition.LineFormats.Select()
        If rowLFs.Length > 0 Then
            rowLineFormat = rowLFs(0)
        Else
            rowLineFormat = MyImportDefinition.LineFormats.AddFENSALIX_FileImportDefinition_LineFormatRow()
        End If

        initialisePanel(rowLineFormat)

    End Sub
#End Region

    Protected Overridable Sub EnsurePanelIsCreated()
        ' A panel is built only when the step has no child controls, so repeated calls do not
        ' stack panels; the OLEDB check takes precedence over the XML check.
        If Me.Controls.Count = 0 Then
            If IsOLEDBType Then
                LineFormatPanelControl = CCCObjectFactory.CreateObject(Of CCCImportDefinitionBuilder_OLEDBLineFormat)(Me)
            ElseIf IsXMLType Then
                LineFormatPanelControl = CCCObjectFactory.CreateObject(Of CCCImportDefinitionBuilder_XmlLineFormat)(Me)
            Else
                LineFormatPanelControl = CCCObjectFactory.CreateObject(Of CCCImportDefinitionBuilder_LineFormat)(Me)
            End If

            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(LineFormatPanelControl)
            Me.Controls.Add(LineFormatPanelControl)
            LineFormatPanelControl.Dock = DockStyle.Fill

        End If
    End Sub

    Protected Overridable Sub initialisePanel(ByVal rowLineFormat As CCC_FileImportDefinition_LineFormatRow)

        ' The binding is set before Initialise, so the panel is already bound to the row when it
        ' initialises.
        CCCBindingSourceLibrary.SetDatasourceBinding(LineFormatPanelControl, rowLineFormat, MyImportDefinition, False)

        '' Initialise the field panel
        LineFormatPanel.Initialise(rowLineFormat, MyImportDefinition, MyWizard.IsAdHocImportWizard)
    End Sub

#Region " Database Column Validation Handler "
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Rules are checked only when moving forward, so going back is never blocked by invalid
        ' input.
        If e.Direction = NavigationDirection.Forward Then
            ' Validate the Line Formats
            e.BrokenRules.AddRange(MyImportDefinition.LineFormats.Validate)
            ' Validate the fields
            e.BrokenRules.AddRange(MyImportDefinition.Fields.Validate)

            ' Validate the Line Format Panel
            e.BrokenRules.AddRange(LineFormatPanel.ValidateFields)

            ' Extra rows are removed only when every rule passed, so a failed validation leaves
            ' the table unchanged.
            If e.BrokenRules.IsAllValid Then
                ' We only need 1 row
                Do While MyImportDefinition.LineFormats.Select().Length > 1
                    ' Live rows past the first are marked deleted so the removal is saved, and the
                    ' first live row, the one the panel was bound to, is the only row kept.
                    MyImportDefinition.LineFormats.Select()(1).Delete()
                Loop

                MyImportDefinition.SetDefaultForImportBehaviour()
            End If
        End If
        ' This runs in both directions and commits pending edits on the first live row so the
        ' dataset holds the panel's latest values.
        Dim rowLineFormat() As CCC_FileImportDefinition_LineFormatRow = MyImportDefinition.LineFormats.Select()
        If rowLineFormat.Length > 0 Then
            rowLineFormat(0).EndEdit()
        End If
    End Sub

#End Region
End Class
