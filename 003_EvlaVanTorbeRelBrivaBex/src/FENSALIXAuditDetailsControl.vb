' Shows a one-line audit summary for the main row of a data entry form, with an image label beside
' it, driven by an assigned command object. Assigning the command, or the command raising
' PropertiesChanged, runs SetProperties. SetProperties checks visibility and enablement, builds
' the text with GetAuditTrailDescription and sets the tooltips. SetProperties and the Resize
' handler both call SetAuditTextVisibility, which can hide the text label and leave only the
' image. Double-clicking either label opens the main form's audit panel when it is shown, or else
' executes the command.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

Public Class FENSALIXAuditDetailsControl
    Inherits CCCbaseSystemUserControl

    ''' <summary>
    ''' Width in pixels used only when the form's display setting is neither Yes nor No: a narrower
    ''' control hides the text label.
    ''' </summary>
    Const cMinControlWidthForAuditText As Integer = 290

    ''' <summary>
    ''' WithEvents rewires the PropertiesChanged handler to whichever command is assigned, so
    ''' reassigning also stops listening to the previous one.
    ''' </summary>
    Private WithEvents m_cmd As FENSALIXFormAuditDetailsCommand

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Public Property Command() As FENSALIXFormAuditDetailsCommand
        Get
            Return m_cmd
        End Get
        Set(value As FENSALIXFormAuditDetailsCommand)
            m_cmd = value
            ' Without an Owner the labels are left untouched here, and are only refreshed when the
            ' command later raises PropertiesChanged.
            If m_cmd IsNot Nothing AndAlso m_cmd.Owner IsNot Nothing Then
                SetProperties()
            End If
        End Set
    End Property

    Protected Overridable ReadOnly Property IsCommandVisible() As Boolean
        Get
            ' Design time reads the plain IsVisible and IsEnabled properties, while run time calls
            ' GetIsVisible and GetIsEnabled.
            If IsDesignTime Then
                Return Not Command Is Nothing AndAlso Command.IsVisible
            End If
            Return Not Command Is Nothing AndAlso Command.GetIsVisible
        End Get
    End Property

    Protected Overridable ReadOnly Property IsCommandEnabled() As Boolean
        Get
            If IsDesignTime Then
                ' Enabled is ANDed with visible, so a hidden command always reports disabled.
                Return IsCommandVisible AndAlso Command.IsEnabled
            End If
            Return IsCommandVisible AndAlso Command.GetIsEnabled
        End Get
    End Property

    Protected Overridable Sub SetProperties()
        lblAuditTrail.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText

        ' At design time a visible command gets placeholder text and returns early, so
        ' lblAuditImage.Enabled is never set on this path.
        If IsDesignTime Then
            lblAuditImage.Visible = IsCommandVisible
            lblAuditTrail.Visible = IsCommandVisible

            If IsCommandVisible Then
                lblAuditTrail.Text = "Last modified by ..."
                Exit Sub
            End If
        Else
            Dim fVisible As Boolean = IsCommandVisible
            Dim fEnabled As Boolean = IsCommandEnabled
            If fVisible Then
                Dim sDescription As String = GetAuditTrailDescription()
                ' An empty description, for example a detached row or a table without audit
                ' columns, hides both labels even when the command is visible.
                If Len(sDescription) > 0 Then
                    lblAuditTrail.Text = sDescription
                    ' The double-click hint is added only when double-clicking would open the
                    ' audit panel; otherwise the tooltip is just the description.
                    If fEnabled AndAlso AuditPanelIsAvailable Then
                        ToolTip1.SetToolTip(lblAuditTrail, sDescription & vbNewLine & "(Double-click to view details in the Context panel)")
                        ToolTip1.SetToolTip(lblAuditImage, sDescription & vbNewLine & "(Double-click to view details in the Context panel)")
                        lblAuditImage.Tooltip = (sDescription & vbNewLine & "(Double-click to view details in the Context panel)")
                    Else
                        ToolTip1.SetToolTip(lblAuditTrail, sDescription)
                        ToolTip1.SetToolTip(lblAuditImage, sDescription)
                        lblAuditImage.Tooltip = (sDescription)
                    End If
                    lblAuditImage.Visible = True
                    lblAuditTrail.Visible = True

                    ' Runs after both labels are forced visible, so the display setting or the
                    ' width can hide the text label again while the image stays shown.
                    SetAuditTextVisibility()
                Else
                    lblAuditImage.Visible = False
                    lblAuditTrail.Visible = False

                    lblAuditTrail.Text = ""
                End If
            Else
                lblAuditImage.Visible = False
                lblAuditTrail.Visible = False

                lblAuditTrail.Text = ""
            End If

            ' The image's Enabled state follows the command whether or not the labels are visible.
            lblAuditImage.Enabled = fEnabled
        End If
    End Sub

    Public ReadOnly Property AuditPanelIsAvailable() As Boolean
        Get
            Dim mainForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
            'Note: Actually: is it enough to test mainForm.pnlAudit.IsAvailable, or will all the code crash in design time? Let's play safe...
            If Not mainForm Is Nothing AndAlso mainForm.ShowAuditPanel Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Despite its name, this handler is wired to the text label's DoubleClick; the image label
    ''' uses MouseDoubleClick below.
    ''' </summary>
    Private Sub lblAuditImage_DoubleClick(sender As Object, e As EventArgs) Handles lblAuditTrail.DoubleClick
        ShowAutoDetails()
    End Sub

    Private Sub lblAuditImage_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lblAuditImage.MouseDoubleClick
        ShowAutoDetails()
    End Sub

    Private Sub ShowAutoDetails()
        If AuditPanelIsAvailable Then
            FENSALIXMessagePresentation.ShowMessage("Making sure Audit Records Context Panel is open and visible to display the Audit Records for this details form...", "Audit Records Context Panel", FindForm(), lblAuditTrail, MessageIconType.InfoMessage, MessageType.FadingMessage)

            ' The cast cannot give Nothing here, because AuditPanelIsAvailable has just confirmed
            ' the same main form.
            Dim mainForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
            mainForm.pnlAudit.Activate()
        ElseIf m_cmd IsNot Nothing Then
            m_cmd.Execute(Me)
        End If

    End Sub

    ''' <summary>
    ''' Builds text such as "Created: X On D1, Last Modified: Y On D2". When a "by" column is absent
    ''' or empty, its date gets its own prefix, for example "Created On D1" or "Created: X, Last
    ''' Modified On D2".
    ''' </summary>
    Protected Friend Overridable Function GetAuditTrailDescription() As String
        Dim sbDescription As New Text.StringBuilder()

        If m_cmd IsNot Nothing Then
            Dim row As FENSALIXDataRow = m_cmd.GetMainRowFromForm
            If Not row Is Nothing Then
                With row
                    ' A detached row yields an empty string. Each column value is tested through
                    ' ToString, so DBNull values count as empty and are skipped.
                    If Not CType(row, DataRow).RowState = DataRowState.Detached Then
                        Dim col As FENSALIXDataColumn

                        col = .Table.FindCreatedByAuditColumn()
                        If Not col Is Nothing AndAlso Len(CType(row, DataRow)(col).ToString) > 0 Then
                            sbDescription.AppendFormat("Created: {0}", CType(row, DataRow)(col).ToString)
                        End If

                        col = .Table.FindCreatedDateAuditColumn()
                        If Not col Is Nothing AndAlso Len(CType(row, DataRow)(col).ToString) > 0 Then
                            If sbDescription.Length > 0 Then
                                sbDescription.Append(" ")
                            Else
                                sbDescription.AppendFormat("Created ")
                            End If
                            sbDescription.AppendFormat("On {0}", CType(row, DataRow)(col).ToString)
                        End If

                        ' Tells the modified-date step whether to append after "Last Modified: Y"
                        ' with a space or to start its own "Last Modified " clause.
                        Dim fModifiedBy As Boolean = False
                        col = .Table.FindModifiedByAuditColumn()
                        If Not col Is Nothing AndAlso Len(CType(row, DataRow)(col).ToString) > 0 Then
                            If sbDescription.Length > 0 Then
                                sbDescription.Append(", ")
                            End If
                            sbDescription.AppendFormat("Last Modified: {0}", CType(row, DataRow)(col).ToString)
                            fModifiedBy = True
                        End If

                        col = .Table.FindModifiedDateAuditColumn()
                        If Not col Is Nothing AndAlso Len(CType(row, DataRow)(col).ToString) > 0 Then
                            If fModifiedBy Then
                                sbDescription.Append(" ")
                            Else
                                If sbDescription.Length > 0 Then
                                    sbDescription.Append(", ")
                                End If
                                sbDescription.AppendFormat("Last Modified ")
                            End If
                            sbDescription.AppendFormat("On {0}", CType(row, DataRow)(col).ToString)
                        End If
                    End If
                End With
            End If
        End If
        Return sbDescription.ToString
    End Function

    Private Sub m_cmd_PropertiesChanged(sender As Object, e As EventArgs) Handles m_cmd.PropertiesChanged
        SetProperties()
    End Sub

    Private Sub FENSALIXAuditDetailsControl_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        SetAuditTextVisibility()
    End Sub

    Private Sub SetAuditTextVisibility()
        ' With no command or no data entry form, the text label is forced visible.
        If m_cmd Is Nothing OrElse m_cmd.DataEntryForm Is Nothing Then
            Me.lblAuditTrail.Visible = True
            Exit Sub
        End If

        Dim displaySetting As FullAuditDetails = m_cmd.DataEntryForm.GetDisplayFullAuditDetailsSetting
        If displaySetting = FullAuditDetails.Yes Then
            Me.lblAuditTrail.Visible = True
        ElseIf displaySetting = FullAuditDetails.No Then
            Me.lblAuditTrail.Visible = False
        Else
            ' With the 290 threshold, a control 250 pixels wide hides the text and one 300 pixels
            ' wide shows it.
            Me.lblAuditTrail.Visible = Me.Width >= cMinControlWidthForAuditText
        End If
    End Sub
End Class
