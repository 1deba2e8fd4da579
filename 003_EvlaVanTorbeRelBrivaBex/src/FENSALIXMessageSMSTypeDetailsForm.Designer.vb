<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSMSTypeDetailsForm
    Inherits FENSALIXMessageSMSTypeDetailsFormInner

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim tabResponses As Janus.Windows.UI.Tab.UITabPage
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites3 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites4 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites5 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites6 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites7 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites8 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites9 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites10 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites11 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites12 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites13 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites14 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites15 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.SystemSettingsNeededFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ResponsesForServerErrorFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ResponsesForMessageWarningFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CodeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DescriptionFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.HeadersFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.URLFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ContentTypeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.RequestStringFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.tabDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.fldReceivedMessageMessageElementName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldReceivedMessagePhoneElementName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldReceivedMessageTimestampElementName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldReceiveMessageURL = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UsesMSISDNFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        tabResponses = New Janus.Windows.UI.Tab.UITabPage()
        tabResponses.SuspendLayout()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 351)
        Me.DetailsToolbar.Size = New System.Drawing.Size(618, 38)
        '
        'tabResponses
        '
        tabResponses.Controls.Add(Me.SystemSettingsNeededFensalixField)
        tabResponses.Controls.Add(Me.ResponsesForServerErrorFensalixField)
        tabResponses.Controls.Add(Me.ResponsesForMessageWarningFensalixField)
        tabResponses.Location = New System.Drawing.Point(1, 21)
        tabResponses.Name = "tabResponses"
        tabResponses.Padding = New System.Windows.Forms.Padding(3)
        tabResponses.Size = New System.Drawing.Size(610, 300)
        tabResponses.TabStop = True
        tabResponses.Text = "Responses"
        '
        'SystemSettingsNeededFensalixField
        '
        Me.SystemSettingsNeededFensalixField.AllowMultiLine = True
        Me.SystemSettingsNeededFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SystemSettingsNeededFensalixField.AutoHeight = False
        Me.SystemSettingsNeededFensalixField.AutoWidth = False
        Me.SystemSettingsNeededFensalixField.ColumnNameForBinding = "SystemSettingsNeeded"
        Me.SystemSettingsNeededFensalixField.Location = New System.Drawing.Point(6, 122)
        Me.SystemSettingsNeededFensalixField.Name = "SystemSettingsNeededFensalixField"
        Me.SystemSettingsNeededFensalixField.Size = New System.Drawing.Size(598, 52)
        Me.SystemSettingsNeededFensalixField.TabIndex = 1007
        Me.SystemSettingsNeededFensalixField.Tag = ControlExtensionProperites1
        '
        'ResponsesForServerErrorFensalixField
        '
        Me.ResponsesForServerErrorFensalixField.AllowMultiLine = True
        Me.ResponsesForServerErrorFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResponsesForServerErrorFensalixField.AutoHeight = False
        Me.ResponsesForServerErrorFensalixField.AutoWidth = False
        Me.ResponsesForServerErrorFensalixField.ColumnNameForBinding = "ResponsesForServerError"
        Me.ResponsesForServerErrorFensalixField.Location = New System.Drawing.Point(6, 64)
        Me.ResponsesForServerErrorFensalixField.Name = "ResponsesForServerErrorFensalixField"
        Me.ResponsesForServerErrorFensalixField.Size = New System.Drawing.Size(598, 52)
        Me.ResponsesForServerErrorFensalixField.TabIndex = 1006
        Me.ResponsesForServerErrorFensalixField.Tag = ControlExtensionProperites2
        '
        'ResponsesForMessageWarningFensalixField
        '
        Me.ResponsesForMessageWarningFensalixField.AllowMultiLine = True
        Me.ResponsesForMessageWarningFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResponsesForMessageWarningFensalixField.AutoHeight = False
        Me.ResponsesForMessageWarningFensalixField.AutoWidth = False
        Me.ResponsesForMessageWarningFensalixField.ColumnNameForBinding = "ResponsesForMessageWarning"
        Me.ResponsesForMessageWarningFensalixField.Location = New System.Drawing.Point(6, 6)
        Me.ResponsesForMessageWarningFensalixField.Name = "ResponsesForMessageWarningFensalixField"
        Me.ResponsesForMessageWarningFensalixField.Size = New System.Drawing.Size(598, 52)
        Me.ResponsesForMessageWarningFensalixField.TabIndex = 1005
        Me.ResponsesForMessageWarningFensalixField.Tag = ControlExtensionProperites3
        '
        'CodeFensalixField
        '
        Me.CodeFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeFensalixField.ColumnNameForBinding = "Code"
        Me.CodeFensalixField.Location = New System.Drawing.Point(6, 11)
        Me.CodeFensalixField.Name = "CodeFensalixField"
        Me.CodeFensalixField.Size = New System.Drawing.Size(486, 23)
        Me.CodeFensalixField.TabIndex = 1001
        Me.CodeFensalixField.Tag = ControlExtensionProperites4
        '
        'DescriptionFensalixField
        '
        Me.DescriptionFensalixField.AllowMultiLine = True
        Me.DescriptionFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionFensalixField.AutoHeight = False
        Me.DescriptionFensalixField.AutoWidth = False
        Me.DescriptionFensalixField.ColumnNameForBinding = "Description"
        Me.DescriptionFensalixField.Location = New System.Drawing.Point(6, 8)
        Me.DescriptionFensalixField.Name = "DescriptionFensalixField"
        Me.DescriptionFensalixField.Size = New System.Drawing.Size(598, 47)
        Me.DescriptionFensalixField.TabIndex = 1002
        Me.DescriptionFensalixField.Tag = ControlExtensionProperites5
        '
        'HeadersFensalixField
        '
        Me.HeadersFensalixField.AllowMultiLine = True
        Me.HeadersFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeadersFensalixField.AutoHeight = False
        Me.HeadersFensalixField.AutoWidth = False
        Me.HeadersFensalixField.ColumnNameForBinding = "Headers"
        Me.HeadersFensalixField.Location = New System.Drawing.Point(6, 135)
        Me.HeadersFensalixField.Name = "HeadersFensalixField"
        Me.HeadersFensalixField.Size = New System.Drawing.Size(598, 21)
        Me.HeadersFensalixField.TabIndex = 1003
        Me.HeadersFensalixField.Tag = ControlExtensionProperites6
        '
        'URLFensalixField
        '
        Me.URLFensalixField.AllowMultiLine = True
        Me.URLFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.URLFensalixField.AutoHeight = False
        Me.URLFensalixField.AutoWidth = False
        Me.URLFensalixField.ColumnNameForBinding = "URL"
        Me.URLFensalixField.Location = New System.Drawing.Point(6, 61)
        Me.URLFensalixField.Name = "URLFensalixField"
        Me.URLFensalixField.Size = New System.Drawing.Size(598, 41)
        Me.URLFensalixField.TabIndex = 1004
        Me.URLFensalixField.Tag = ControlExtensionProperites7
        '
        'ContentTypeFensalixField
        '
        Me.ContentTypeFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentTypeFensalixField.ColumnNameForBinding = "ContentType"
        Me.ContentTypeFensalixField.Location = New System.Drawing.Point(6, 107)
        Me.ContentTypeFensalixField.Name = "ContentTypeFensalixField"
        Me.ContentTypeFensalixField.Size = New System.Drawing.Size(598, 23)
        Me.ContentTypeFensalixField.TabIndex = 1005
        Me.ContentTypeFensalixField.Tag = ControlExtensionProperites8
        '
        'RequestStringFensalixField
        '
        Me.RequestStringFensalixField.AllowMultiLine = True
        Me.RequestStringFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RequestStringFensalixField.AutoHeight = False
        Me.RequestStringFensalixField.AutoWidth = False
        Me.RequestStringFensalixField.ColumnNameForBinding = "RequestString"
        Me.RequestStringFensalixField.Location = New System.Drawing.Point(5, 162)
        Me.RequestStringFensalixField.Name = "RequestStringFensalixField"
        Me.RequestStringFensalixField.Size = New System.Drawing.Size(598, 76)
        Me.RequestStringFensalixField.TabIndex = 1006
        Me.RequestStringFensalixField.Tag = ControlExtensionProperites9
        '
        'IsFixedFensalixField
        '
        Me.IsFixedFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsFixedFensalixField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedFensalixField.LabelWidth = 80
        Me.IsFixedFensalixField.Location = New System.Drawing.Point(498, 11)
        Me.IsFixedFensalixField.Name = "IsFixedFensalixField"
        Me.IsFixedFensalixField.Size = New System.Drawing.Size(107, 23)
        Me.IsFixedFensalixField.TabIndex = 1007
        Me.IsFixedFensalixField.Tag = ControlExtensionProperites10
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 51)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(612, 294)
        Me.FensalixTab1.TabIndex = 1008
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tabDetails, tabResponses, Me.UiTabPage1})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.UsesMSISDNFensalixField)
        Me.tabDetails.Controls.Add(Me.DescriptionFensalixField)
        Me.tabDetails.Controls.Add(Me.RequestStringFensalixField)
        Me.tabDetails.Controls.Add(Me.HeadersFensalixField)
        Me.tabDetails.Controls.Add(Me.ContentTypeFensalixField)
        Me.tabDetails.Controls.Add(Me.URLFensalixField)
        Me.tabDetails.Location = New System.Drawing.Point(1, 21)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(610, 272)
        Me.tabDetails.TabStop = True
        Me.tabDetails.Text = "Send Details"
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.fldReceivedMessageMessageElementName)
        Me.UiTabPage1.Controls.Add(Me.fldReceivedMessagePhoneElementName)
        Me.UiTabPage1.Controls.Add(Me.fldReceivedMessageTimestampElementName)
        Me.UiTabPage1.Controls.Add(Me.fldReceiveMessageURL)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(610, 300)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Receive Details"
        '
        'fldReceivedMessageMessageElementName
        '
        Me.fldReceivedMessageMessageElementName.AllowMultiLine = True
        Me.fldReceivedMessageMessageElementName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldReceivedMessageMessageElementName.AutoHeight = False
        Me.fldReceivedMessageMessageElementName.AutoWidth = False
        Me.fldReceivedMessageMessageElementName.ColumnNameForBinding = "ReceivedMessageMessageElementName"
        Me.fldReceivedMessageMessageElementName.Location = New System.Drawing.Point(6, 66)
        Me.fldReceivedMessageMessageElementName.Name = "fldReceivedMessageMessageElementName"
        Me.fldReceivedMessageMessageElementName.Size = New System.Drawing.Size(600, 42)
        Me.fldReceivedMessageMessageElementName.TabIndex = 1016
        Me.fldReceivedMessageMessageElementName.Tag = ControlExtensionProperites11
        '
        'fldReceivedMessagePhoneElementName
        '
        Me.fldReceivedMessagePhoneElementName.AllowMultiLine = True
        Me.fldReceivedMessagePhoneElementName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldReceivedMessagePhoneElementName.AutoHeight = False
        Me.fldReceivedMessagePhoneElementName.AutoWidth = False
        Me.fldReceivedMessagePhoneElementName.ColumnNameForBinding = "ReceivedMessagePhoneElementName"
        Me.fldReceivedMessagePhoneElementName.Location = New System.Drawing.Point(5, 117)
        Me.fldReceivedMessagePhoneElementName.Name = "fldReceivedMessagePhoneElementName"
        Me.fldReceivedMessagePhoneElementName.Size = New System.Drawing.Size(600, 42)
        Me.fldReceivedMessagePhoneElementName.TabIndex = 1015
        Me.fldReceivedMessagePhoneElementName.Tag = ControlExtensionProperites12
        '
        'fldReceivedMessageTimestampElementName
        '
        Me.fldReceivedMessageTimestampElementName.AllowMultiLine = True
        Me.fldReceivedMessageTimestampElementName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldReceivedMessageTimestampElementName.AutoHeight = False
        Me.fldReceivedMessageTimestampElementName.AutoWidth = False
        Me.fldReceivedMessageTimestampElementName.ColumnNameForBinding = "ReceivedMessageTimestampElementName"
        Me.fldReceivedMessageTimestampElementName.Location = New System.Drawing.Point(5, 175)
        Me.fldReceivedMessageTimestampElementName.Name = "fldReceivedMessageTimestampElementName"
        Me.fldReceivedMessageTimestampElementName.Size = New System.Drawing.Size(600, 42)
        Me.fldReceivedMessageTimestampElementName.TabIndex = 1014
        Me.fldReceivedMessageTimestampElementName.Tag = ControlExtensionProperites13
        '
        'fldReceiveMessageURL
        '
        Me.fldReceiveMessageURL.AllowMultiLine = True
        Me.fldReceiveMessageURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldReceiveMessageURL.AutoHeight = False
        Me.fldReceiveMessageURL.AutoWidth = False
        Me.fldReceiveMessageURL.ColumnNameForBinding = "ReceiveMessageURL"
        Me.fldReceiveMessageURL.Location = New System.Drawing.Point(5, 18)
        Me.fldReceiveMessageURL.Name = "fldReceiveMessageURL"
        Me.fldReceiveMessageURL.Size = New System.Drawing.Size(600, 42)
        Me.fldReceiveMessageURL.TabIndex = 1011
        Me.fldReceiveMessageURL.Tag = ControlExtensionProperites14
        '
        'UsesMSISDNFensalixField
        '
        Me.UsesMSISDNFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsesMSISDNFensalixField.ColumnNameForBinding = "UsesMSISDN"
        Me.UsesMSISDNFensalixField.Location = New System.Drawing.Point(6, 244)
        Me.UsesMSISDNFensalixField.Name = "UsesMSISDNFensalixField"
        Me.UsesMSISDNFensalixField.Size = New System.Drawing.Size(186, 23)
        Me.UsesMSISDNFensalixField.TabIndex = 1008
        Me.UsesMSISDNFensalixField.Tag = ControlExtensionProperites15
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.CodeFensalixField)
        Me.FensalixGroupBox1.Controls.Add(Me.IsFixedFensalixField)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(611, 39)
        Me.FensalixGroupBox1.TabIndex = 1009
        '
        'FENSALIXMessageSMSTypeDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(624, 392)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Controls.Add(Me.FensalixTab1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Auto
        Me.Name = "FENSALIXMessageSMSTypeDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXMessageSMSTypeDetailsForm"
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
        tabResponses.ResumeLayout(False)
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CodeFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents DescriptionFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents HeadersFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents URLFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents ContentTypeFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents RequestStringFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents IsFixedFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents tabDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ResponsesForMessageWarningFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents ResponsesForServerErrorFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents SystemSettingsNeededFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents UsesMSISDNFensalixField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents fldReceiveMessageURL As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldReceivedMessageTimestampElementName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldReceivedMessagePhoneElementName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldReceivedMessageMessageElementName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixGroupBox1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
End Class
