' Builds a details-form command bar: standard buttons, a panel of custom buttons from the caller,
' and an audit details control. At run time the constructor applies scaled fonts and, when the
' new-style setting is on, reorders the buttons. Callers reach the buttons through read-only
' properties and fill the custom panel with AddCustomButtons. Each paint resizes the audit control
' to the space left of the buttons.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDetailsToolbar
    Inherits CCCbaseSystemUserControl

    Public Sub New()

        InitializeComponent()
        ' Runs only outside the designer, so designer views keep their stored fonts and layout.
        If (Not IsDesignTime) Then
            btnOK.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnCancel.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnNextRecord.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnPreviousRecord.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnAddAnother.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnApply.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            btnAddAnother.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            FensalixAuditDetailsControl1.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            If (BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands) Then
                btnOK.TabIndex = 10
                btnApply.TabIndex = 9
                btnCancel.TabIndex = 8
                ' Clearing and re-adding puts the controls in the panel in exactly the order added
                ' below, with the custom buttons panel last; the fields still hold the buttons, so
                ' re-adding restores them.
                FlowLayoutPanel1.Controls.Clear()

                FlowLayoutPanel1.Controls.Add(btnOK)
                FlowLayoutPanel1.Controls.Add(btnApply)
                FlowLayoutPanel1.Controls.Add(btnAddAnother)
                FlowLayoutPanel1.Controls.Add(btnCancel)
                FlowLayoutPanel1.Controls.Add(btnNextRecord)
                FlowLayoutPanel1.Controls.Add(btnPreviousRecord)
                FlowLayoutPanel1.Controls.Add(CustomButtonsPanel)
            End If
        End If

    End Sub

    Public ReadOnly Property OKButton As FENSALIXCommandButton
        Get
            Return btnOK
        End Get
    End Property

    Public ReadOnly Property CancelButton As FENSALIXCommandButton
        Get
            Return btnCancel
        End Get
    End Property
    Public ReadOnly Property NextRecordButton As FENSALIXCommandButton
        Get
            Return btnNextRecord
        End Get
    End Property

    Public ReadOnly Property PreviousRecordButton As FENSALIXCommandButton
        Get
            Return btnPreviousRecord
        End Get
    End Property

    Public ReadOnly Property AddAnotherButton As FENSALIXCommandButton
        Get
            Return btnAddAnother
        End Get
    End Property

    Public ReadOnly Property ApplyButton As FENSALIXCommandButton
        Get
            Return btnApply
        End Get
    End Property

    Public ReadOnly Property CustomButtons As Control.ControlCollection
        Get
            Return CustomButtonsPanel.Controls
        End Get
    End Property

    Public Sub AddCustomButtons(ByVal ParamArray Buttons As Control())
        ' Replaces any earlier custom buttons. Tab indices restart at 0 and follow argument order,
        ' so three buttons get 0, 1 and 2. A call with no arguments leaves the panel empty.
        CustomButtonsPanel.Controls.Clear()
        Dim tabIndex As Integer = 0
        For Each Button In Buttons
            Button.Margin = New Padding(2, 0, 2, 0)
            Button.TabIndex = tabIndex
            tabIndex += 1
            FENSALIXFormLibrary.AddControl(CustomButtonsPanel, Button)
        Next

    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        CustomButtonsPanel.AutoSize = True
        ' The audit control takes the width to the left of the button panel; if the panel's left
        ' edge is 0 or less, the width stays as it was.
        If (FlowLayoutPanel1.Left > 0) Then
            FensalixAuditDetailsControl1.Width = FlowLayoutPanel1.Left
        End If

    End Sub

End Class
