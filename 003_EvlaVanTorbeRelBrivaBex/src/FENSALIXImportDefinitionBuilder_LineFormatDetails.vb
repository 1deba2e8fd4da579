Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXImportDefinitionBuilder_LineFormatDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_FileImportDefinition_LineFormatRow, FENSALIXFileImportDefinitionDataSet)

    Private _LineFormatPanelControl As Control


    Public Property LineFormatPanelControl() As Control
        Get
            Return _LineFormatPanelControl
        End Get
        Set(ByVal value As Control)
            _LineFormatPanelControl = value
        End Set
    End Property

    ' short hand to convert the panel on the form to an ICCCLineFormatPanel and so can access related methods
    Public ReadOnly Property LineFormatPanel() As ICCCLineFormatPanel
        Get
            ' Each editor placed here must implement ICCCLineFormatPanel, or this cast throws; it
            ' returns Nothing until an editor is created.
            Return CType(LineFormatPanelControl, ICCCLineFormatPanel)
        End Get
    End Property

#Region "Properties"


    Private ReadOnly Property IsOLEDBType() As Boolean
        Get
            ' Needs at least one ImportDefinition row; a null source type is read as the enum's
            ' default value.
            Return FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(DataSet.ImportDefinition(0).ImportSourceType.GetValueOrDefault())
        End Get
    End Property

    Private ReadOnly Property IsXMLType() As Boolean
        Get
            Return DataSet.ImportDefinition(0).ImportSourceType.GetValueOrDefault() =
                   ImportSourceType.XML
        End Get
    End Property

#End Region


#Region " Form Handling : Data handling specific for Details Forms Loaded"


#Region "Initialise Form for Display"

#Region "Sub Initialise form with selected record"

    Public Overrides Overloads Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)


        ' The editor must exist before binding, and the base call must run first because it
        ' supplies DataRow.
        EnsurePanelIsCreated()

        initialisePanel(DataRow)


    End Sub

#End Region

    Private Function FindImportWizard() As ICCCImportDefinitionBuilderWizard
        Return TryCast(CallingForm, ICCCImportDefinitionBuilderWizard)
    End Function

#End Region


#Region "When the Form is closing for Details Forms"


#End Region

#Region "Validating the form for Details Forms"

    Protected Overrides Sub OnChangesStored()
        MyBase.OnChangesStored()
    End Sub

    Protected Friend Overrides Function ValidateForm() As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Dim brs As FENSALIXBrokenRulesList = Nothing

        brs = LineFormatPanel.ValidateFields()

        ' Errors from the panel are returned alone and skip the base checks; warnings alone let
        ' the base rules be appended.
        If Not brs Is Nothing AndAlso brs.IsAllValidAllowWarnings = False Then
            Return brs
        End If

        If brs Is Nothing Then
            Return MyBase.ValidateForm
        End If

        brs.AppendRules(MyBase.ValidateForm)

        Return brs
    End Function

#End Region


#End Region

#Region "Form Code that handles requests from the usercontrol, etc"

    Private Sub fensalixLineFormat_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        HasUserEditedData = True
    End Sub

#End Region


#Region "Toobar Handling for Details Form"


#End Region

#Region "Control Enabling - it sets up various controls for this specific form"

    Private Sub SetupReadonlyFieldsForMultiLine(ByVal blnIsMultiLine As Boolean)
        If LineFormatPanel IsNot Nothing Then
            LineFormatPanel.InitialiseRequiredFieldsForMultiTable(blnIsMultiLine)
        End If
    End Sub

#End Region


#Region "Form Lifecycle"

    ''' <summary>
    ''' Provides a screen to acquire line format data.
    ''' </summary>
    ''' <remarks>
    ''' This method gets called upon initialisation and is part of the construction of the screen. 
    ''' It is overridden by subclasses to provide specialised screens.
    ''' </remarks>
    Protected Overridable Sub EnsurePanelIsCreated()
        ' The editor is created only once; later calls keep it, so a change of source type after
        ' the first load does not swap the editor.
        If Panel.Controls.Count = 0 Then
            ' start off with the base version
            If IsOLEDBType Then
                LineFormatPanelControl = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder_OLEDBLineFormat)(Me)
            Else
                If IsXMLType Then
                    LineFormatPanelControl = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder_XmlLineFormat)(Me)
                Else
                    LineFormatPanelControl = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder_LineFormat)(Me)
                End If

            End If
            LineFormatPanelControl.Padding = New Padding(0)
            Panel.Controls.Add(LineFormatPanelControl)
            ' ensure it is completely docked to the panel no matter its specific layout
            LineFormatPanelControl.Dock = DockStyle.Fill
        End If
    End Sub

    ''' <summary>
    ''' Associates the data on the <see cref="LineFormatPanelControl"/> with the <see cref="ICCCDataSource"/>, supplied by the line format data.
    ''' </summary>
    ''' <param name="rowLineFormat">The <see cref="FENSALIX_FileImportDefinition_LineFormatRow"/> containing the binding information.</param>
    ''' <remarks>
    ''' This method gets called once the data has been loaded. This method binds the data to the panel.
    ''' </remarks>
    Protected Overridable Sub initialisePanel(ByVal rowLineFormat As FENSALIX_FileImportDefinition_LineFormatRow)

        FENSALIXBindingSourceLibrary.SetDatasourceBinding(LineFormatPanelControl, rowLineFormat, DataSet, False)

        ' IsMultiLineFile must have a value here, because reading Value on an empty nullable
        ' throws.
        SetupReadonlyFieldsForMultiLine(DataSet.ImportDefinition(0).IsMultiLineFile.Value)

        ' Called after binding, so the editor starts from the bound row.
        LineFormatPanel.Initialise(rowLineFormat, DataSet, IsAdHocImportWizard)


    End Sub

#End Region

#Region "IsAdHoc Import Wizard"

    Private Function IsAdHocImportWizard() As Boolean
        Dim importWizard As ICCCImportDefinitionBuilderWizard = FindImportWizard()
        ' Also False when the form was not opened from an import wizard.
        If importWizard Is Nothing Then
            ' many situations do not require setting this so just return false
            Return False
        Else
            Return importWizard.IsAdHocImportWizard
        End If
    End Function

#End Region

End Class
