Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' This is just a subclass of UICheckbox. I added it so that in the future, if I ever want to do
''' something complex to the workings of a FENSALIX checkbox that is different to a normal Janus one
''' then I(or somebody) will be able to easily add that complex stuff just to this one class
''' without it messing up anyone else's app.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(True)>
<System.ComponentModel.DesignTimeVisible(True)>
Public Class FENSALIXCheckBox
    Inherits Janus.Windows.EditControls.UICheckBox

    ''' <summary>
    ''' The scaled flag is set only after the base has finished scaling.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        Me.SetHasControlBeenScaled(True)
    End Sub

    ''' <summary>
    ''' Copied this stuff directly from the Janus checkbox. Need to overide the standard control
    ''' to add our additional custom functionality to it ...
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' In three-state mode the base click handling is bypassed, so SetCheckState decides
        ' the next state. Unchecked or Indeterminate becomes Checked, and Checked becomes
        ' Unchecked. Indeterminate is never reached by clicking.
        If Me.ThreeState Then
            SetCheckState()
        Else
            MyBase.OnClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Copied this stuff directly from the Janus checkbox. Need to overide the standard control
    ''' to add our additional custom functionality to it ...
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        ' A double click also goes through SetCheckState here, rather than being left to the
        ' base.
        If Me.ThreeState Then
            SetCheckState()
        Else
            MyBase.OnDoubleClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Copied this stuff directly from the Janus checkbox. Need to overide the standard control
    ''' to add our additional custom functionality to it ...
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' In three-state mode the base handling is skipped for every key, not only Delete and
        ' Space.
        If Me.ThreeState Then

            Select Case e.KeyCode

                ' Delete is the only way to reach Indeterminate from the keyboard or mouse.
                Case System.Windows.Forms.Keys.Delete
                    If Me.CheckState <> Windows.Forms.CheckState.Indeterminate Then
                        Me.CheckState = Windows.Forms.CheckState.Indeterminate
                        ' Listeners are told of the move to Indeterminate explicitly. Nothing
                        ' is raised when the box is already Indeterminate.
                        Me.OnCheckedChanged(New EventArgs())
                    End If
                Case System.Windows.Forms.Keys.Space
                    SetCheckState()

            End Select
        Else
            MyBase.OnKeyUp(e)
        End If
    End Sub

    ''' <summary>
    ''' Copied this stuff directly from the Janus checkbox. Need to overide the standard control
    ''' to add our additional custom functionality to it ...
    ''' </summary>
    Protected Sub SetCheckState()
        ' Checked is brought into line before CheckState is set, so both agree afterwards. The
        ' guards avoid setting Checked to the value it already has.
        Select Case Me.CheckState

            Case Windows.Forms.CheckState.Unchecked, Windows.Forms.CheckState.Indeterminate
                If Not Me.Checked Then
                    Me.Checked = True
                End If
                Me.CheckState = Windows.Forms.CheckState.Checked
            Case Windows.Forms.CheckState.Checked
                If Me.Checked Then
                    Me.Checked = False
                End If
                Me.CheckState = Windows.Forms.CheckState.Unchecked
        End Select
    End Sub

End Class


''' <summary>
''' Get our own 'FENSALIX* widgets in here ...
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(False)>
<System.ComponentModel.DesignTimeVisible(False)>
Public Class FENSALIXComboBox
    Inherits Janus.Windows.EditControls.UIComboBox
    Implements ICCCLookupControl


    Private m_blnHasLoadedDropDownList As Boolean

    ''' <summary>
    ''' This optional, but very useful property will be set to True the very first time that
    ''' LoadDropDownList is called against this combo ...
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), _
   System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property HasLoadedDropDownList() As Boolean
        Get
            Return Me.m_blnHasLoadedDropDownList
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnHasLoadedDropDownList = value
        End Set
    End Property

    Private m_Lookup As FENSALIXLookup
    ''' <summary>
    ''' Calling the LoadDropDownList method off a FENSALIXLookup object is a super easy way to
    ''' set this object up. In this case all you have to do is say:
    ''' myLookup.LoadDropDownList(Me.comboCarrierType)
    ''' then you can forget about this object, it does the work for you ...
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), _
System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Lookup() As FENSALIXLookup Implements ICCCLookupControl.Lookup
        Get
            Return Me.m_Lookup
        End Get
        Set(ByVal value As FENSALIXLookup)

            '----- Check whether this combo is about to change completely, if so them we will need to reload the combo ...
            Dim strOldTableName As String = ""
            ' An empty string stands for "no lookup or no DataView", so it compares equal to
            ' any other missing view.
            If Me.m_Lookup IsNot Nothing AndAlso Me.m_Lookup.DataView IsNot Nothing Then strOldTableName = Me.m_Lookup.DataView.GetViewDescriptionForCache
            Dim strNewTableName As String = ""
            If value IsNot Nothing AndAlso value.DataView IsNot Nothing Then strNewTableName = value.DataView.GetViewDescriptionForCache
            ' The reload flag is cleared only when the cache description changes. Assigning
            ' another lookup over the same view keeps the list as loaded. Nothing to Nothing
            ' gives "" and "", so no reload.
            If strNewTableName <> strOldTableName Then
                Me.m_blnHasLoadedDropDownList = False
            End If

            Me.m_Lookup = value
        End Set
    End Property

    ''' <summary>
    ''' This allows you to launch an automated maintenance screen from a FENSALIXCombo that allows the user to add new entries to the lookup
    ''' table in order to get more values on the combo so that they can be selected.
    ''' To do this all you have to do is set the Lookup property of the combo control up the same way as you normally would using
    ''' a lookup object, then just call this method and the system handles all the rest.
    ''' </summary>
    Public Sub MaintainDataForCombo()
        Dim coLookup As FENSALIXLookup = Me.Lookup

        ' Lookup must be set before calling this, because its DataTable and DataView are read
        ' straight away.
        Dim strFormName As String = FENSALIXDataEntryFormFactory.GetFormNameForDataSource(coLookup.DataTable.DataSourceDefinition, False)
        Dim Form As Type = CCCbaseSharedReplaceableLibrary(Of FENSALIXDataEntryFormFactory).GetInstance().FindDetailsFormType(strFormName)
        Dim frmMaintenance As New FENSALIXGenericMaintenanceListAndDetailsForm(coLookup.DataTable, coLookup.DataView, Form, Nothing, False)
        Me.MaintainDataForCombo(frmMaintenance, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' One helper per combo, reused on every call. The combo reference is set again each time
    ''' before the helper runs.
    ''' </summary>
    Dim m_MaintainDataForComboHelper As New FENSALIXMaintainDataForComboHelper
    Public Sub MaintainDataForCombo(MaintenanceForm As CCCbaseForm, OptionalTextToFind As String, OptionalColumnToFindOn As String) Implements ICCCLookupControl.MaintainDataForCombo
        Me.m_MaintainDataForComboHelper.combo = Me
        Me.m_MaintainDataForComboHelper.MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, OptionalColumnToFindOn)
    End Sub


    ''' <summary>
    ''' These private members satisfy the interface by passing through to the base members,
    ''' without adding anything new to the public surface.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
  System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private Property SelectedValueAsObject() As Object Implements ICCCLookupControl.SelectedValue
        Get
            Return Me.SelectedValue
        End Get
        Set(value As Object)
            Me.SelectedValue = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private Property TextAsString As String Implements ICCCLookupControl.Text
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        Me.SetHasControlBeenScaled(True)
    End Sub

End Class
