' A user control that shows one criteria expression row as a heading button, with the row's
' display values painted as striped lines underneath it. Initialise stores the row and report
' views, then calls UpdateThisCriteriaItem, which recomputes the height, heading text, font and
' image, the tooltips and button visibility, and finally calls SetStandardAppearance to recolour.
' Clicking the heading or the control opens a criteria form through the hosting CCCbaseForm. When
' a child form closes, the item refreshes only if that form's token matches this row's ID. Clear,
' collapse and refresh all go through UpdateCriteriaList, which updates this item and then tells
' the parent FENSALIXCriteriaPanel. Disposal unhooks the form event and frees the brushes, tooltip
' and bold font.
Imports System.ComponentModel

Public Class FENSALIXCriteriaPanelItem
    Inherits CCCbaseSystemUserControl
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance


    ''' <summary>
    ''' The row behind this item; most members read it without a null check, so Initialise must run
    ''' before they are used (IsUserEditable is the exception).
    ''' </summary>
    Private m_row As VallaDor.CCC_DataView_CriteriaExpressionRow
    Private m_ReportUserViews As VallaDor.CCCReportUserViews
    Private m_tooltip As ToolTip

    ''' <summary>
    ''' Shared pixel height of one painted value line; each line takes LabelHeight + 1 (20)
    ''' vertically, leaving a one-pixel gap between stripes.
    ''' </summary>
    Private Shared LabelHeight As Integer = 19

    ''' <summary>
    ''' Guards the lazy resolution of m_CallingForm in CallingForm.
    ''' </summary>
    Private ReadOnly lockCriteriaPanelObj As New Object

    Private _IsCollapsed As Boolean
    ''' <summary>
    ''' Values actually painted, which can be fewer than the criteria values; TotalValueCount keeps
    ''' the full count so truncation can be detected.
    ''' </summary>
    Private m_DisplayValues() As String
    Private TotalValueCount As Integer
    ''' <summary>
    ''' Brushes are created once per control with the colours current at construction and are
    ''' disposed in the Disposed handler.
    ''' </summary>
    Private ItemTextBrush As New SolidBrush(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText)
    Private ItemBrush As New SolidBrush(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell)
    Private ItemBrushAlternate As New System.Drawing.SolidBrush(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellAlternate)
    ''' <summary>
    ''' Bold heading font owned by this control; it is replaced on each update, and the old one is
    ''' disposed only after the heading stops using it.
    ''' </summary>
    Private m_HeadingBoldFont As Font

    Protected ReadOnly Property CallingForm As CCCbaseForm
        Get
            ' Resolves the hosting form on first use via FindForm, so the control must already be
            ' placed on a form. Removing the handler before adding it keeps it from being attached
            ' twice.
            SyncLock lockCriteriaPanelObj
                If m_CallingForm Is Nothing Then
                    m_CallingForm = TryCast(FindForm, CCCbaseForm)
                    RemoveHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
                    AddHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
                End If
                Return m_CallingForm
            End SyncLock
        End Get
    End Property

    Private m_CallingForm As CCCbaseForm

    Public Sub Initialise(row As VallaDor.CCC_DataView_CriteriaExpressionRow, ReportUserViews As VallaDor.CCCReportUserViews)
        m_row = row
        m_ReportUserViews = ReportUserViews


        ' Font is set before UpdateThisCriteriaItem because the bold heading font is derived from
        ' it.
        Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
        btnHeading.Image = BrivaBexResourcesLibrary.InfoSmall
        btnIcon.Image = BrivaBexResourcesLibrary.FilterBySelection
        btnClear.Image = BrivaBexResourcesLibrary.Clear

        UpdateThisCriteriaItem()
    End Sub


    ''' <summary>
    ''' Setting this does not refresh anything; callers must run UpdateThisCriteriaItem afterwards,
    ''' as btnCollapseExpand_Click does through UpdateCriteriaList, so that height and icon follow.
    ''' </summary>
    Public Property IsCollapsed As Boolean
        Set(value As Boolean)
            _IsCollapsed = value
        End Set
        Get
            Return _IsCollapsed
        End Get
    End Property

    Public ReadOnly Property CriteriaName As String
        Get
            Return m_row.CriteriaName
        End Get
    End Property

    Public ReadOnly Property CriteriaEffectiveOrder As Integer
        Get
            ' A row with no effective order sorts as 0.
            Return m_row.CriteriaEffectiveOrder.GetValueOrDefault(0)
        End Get
    End Property

    Public ReadOnly Property ShouldAppearTopOfList As Boolean
        Get
            Return VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetShouldAppearTopOfList(m_row)
        End Get
    End Property

    Public ReadOnly Property HasCriteriaValues As Boolean
        Get
            Return VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetHasCriteriaValues(m_row)
        End Get
    End Property

    Public ReadOnly Property IsUserEditable As Boolean
        Get
            ' Before Initialise the item reports not editable; an initialised row with the flag
            ' unset counts as editable.
            If m_row IsNot Nothing Then
                Return m_row.IsUserEditable.GetValueOrDefault(True)
            End If
            Return False
        End Get
    End Property

    Public Sub UpdateThisCriteriaItem()
        Dim CriteriaValues As String()
        CriteriaValues = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaValues(m_row)

        TotalValueCount = CriteriaValues.Length

        m_DisplayValues = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaDisplayValues(m_row, CriteriaValues)
        ' Height example with a 25-pixel heading: no values gives 26; collapsed gives 28; expanded
        ' with 3 display values gives 25 + 3 + 3 * 20 = 88.
        If CriteriaValues.Length = 0 Then
            Height = btnHeading.Height + 1
        Else
            If IsCollapsed Then
                Height = btnHeading.Height + 3
            Else
                Height = btnHeading.Height + 3 + m_DisplayValues.Length * (LabelHeight + 1)
            End If
        End If

        btnHeading.ToolTipText = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaTooltipText(m_row)

        btnHeading.Text = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaText(m_row, TotalValueCount)
        ' The previous bold font is kept and disposed only after btnHeading has been given its
        ' replacement, so the button never holds a disposed font.
        Dim previousBoldFont As Font = m_HeadingBoldFont
        If m_row.IsRequired.GetValueOrDefault() Then
            m_HeadingBoldFont = New Font(Font, FontStyle.Bold)
            btnHeading.Font = m_HeadingBoldFont
        Else
            m_HeadingBoldFont = Nothing
            btnHeading.Font = Font
        End If
        If previousBoldFont IsNot Nothing Then previousBoldFont.Dispose()
        ' Len returns 0 for a Nothing string, so a row with no tooltip text shows no info image.
        If Len(m_row.Tooltip) > 0 Then
            btnHeading.Image = BrivaBexResourcesLibrary.InfoSmall
        Else
            btnHeading.Image = Nothing
        End If


        ' When only part of the values can be shown, the whole control gets a hint to open the
        ' edit screen. The ToolTip is created lazily, and an existing one is cleared once the list
        ' fits again.
        If TotalValueCount > (m_DisplayValues.Count) Then
            If m_tooltip Is Nothing Then
                m_tooltip = New ToolTip
            End If
            m_tooltip.SetToolTip(Me, "To view all remaining items, click to open the Criteria List Edit screen")
        ElseIf m_tooltip IsNot Nothing Then
            m_tooltip.SetToolTip(Me, Nothing)
        End If


        ' btnHeading.Text was rebuilt by GetCriteriaText just above, so this padding never
        ' accumulates across updates. It is one space with no values and six when btnIcon is
        ' visible.
        If TotalValueCount = 0 Then
            btnHeading.Text = " " & btnHeading.Text
            btnCollapseExpand.Visible = False
            btnClear.Visible = False
            btnIcon.Visible = False

        Else

            btnHeading.Text = "      " & btnHeading.Text

            If m_row._Operator = VallaDor.FilterOperator.OperatorInList Then
                btnIcon.Image = BrivaBexResourcesLibrary.FilterBySelection
                btnIcon.ToolTipText = "Criteria Applied: In list"
            ElseIf m_row._Operator = VallaDor.FilterOperator.OperatorNotInList Then
                btnIcon.Image = BrivaBexResourcesLibrary.FilterExcludeSelection
                btnIcon.ToolTipText = "Criteria Applied: Not In list"
            Else
                btnIcon.Image = BrivaBexResourcesLibrary.FilterBySelection
                btnIcon.ToolTipText = "Criteria Applied"
            End If

            btnCollapseExpand.Visible = True
            ' The clear button follows the same editability rule that ClearCriteriaValues
            ' enforces.
            btnClear.Visible = IsUserEditable
            btnIcon.Visible = True


            If IsCollapsed Then
                btnCollapseExpand.Image = BrivaBexResourcesLibrary.Expand
            Else
                btnCollapseExpand.Image = BrivaBexResourcesLibrary.Collapse
            End If

        End If

        ' Runs last because the colours chosen depend on TotalValueCount set above.
        SetStandardAppearance()

    End Sub

    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance

        ' Every button gets the same flat, unthemed Janus appearance with a transparent border
        ' before colours are applied.
        With btnHeading
            .Appearance = CType(1, Janus.Windows.UI.Appearance)
            .UseThemes = False
            .FlatBorderColor = Color.Transparent
        End With
        With btnClear
            .Appearance = CType(1, Janus.Windows.UI.Appearance)
            .UseThemes = False
            .FlatBorderColor = Color.Transparent
        End With
        With btnIcon
            .Appearance = CType(1, Janus.Windows.UI.Appearance)
            .UseThemes = False
            .FlatBorderColor = Color.Transparent
        End With
        With btnCollapseExpand
            .Appearance = CType(1, Janus.Windows.UI.Appearance)
            .UseThemes = False
            .FlatBorderColor = Color.Transparent
        End With


        ' The heading uses highlight colours whenever the row has values and plain tab colours
        ' when it has none; hover always uses the highlight colours.
        If TotalValueCount = 0 Then
            btnHeading.StateStyles.FormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabColourGradient
            btnHeading.StateStyles.FormatStyle.BackColorGradient = BrivaBexStandardAppearanceLibrary.TabColour
            btnHeading.StateStyles.FormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.TabTextColour
        Else
            btnHeading.StateStyles.FormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabHighlightColourGradient
            btnHeading.StateStyles.FormatStyle.BackColorGradient = BrivaBexStandardAppearanceLibrary.TabHighlightColour
            btnHeading.StateStyles.FormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.TabHighlightTextColour
        End If
        btnHeading.StateStyles.HotFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabHighlightColourGradient
        btnHeading.StateStyles.HotFormatStyle.BackColorGradient = BrivaBexStandardAppearanceLibrary.TabHighlightColour
        btnHeading.StateStyles.HotFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.TabHighlightTextColour
        btnHeading.FlatBorderColor = BrivaBexStandardAppearanceLibrary.TabHighlightColourGradient

        ' The other buttons copy the heading's normal colours so they blend into it; clear and
        ' collapse switch to plain tab colours on hover.
        btnClear.StateStyles.FormatStyle.BackColor = btnHeading.StateStyles.FormatStyle.BackColor
        btnClear.StateStyles.FormatStyle.BackColorGradient = btnHeading.StateStyles.FormatStyle.BackColorGradient
        btnClear.StateStyles.FormatStyle.ForeColor = btnHeading.StateStyles.FormatStyle.ForeColor
        btnClear.StateStyles.HotFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabColour
        btnClear.StateStyles.HotFormatStyle.BackColorGradient = BrivaBexStandardAppearanceLibrary.TabColourGradient

        btnCollapseExpand.StateStyles.FormatStyle.BackColor = btnHeading.StateStyles.FormatStyle.BackColor
        btnCollapseExpand.StateStyles.FormatStyle.BackColorGradient = btnHeading.StateStyles.FormatStyle.BackColorGradient
        btnCollapseExpand.StateStyles.FormatStyle.ForeColor = btnHeading.StateStyles.FormatStyle.ForeColor
        btnCollapseExpand.StateStyles.HotFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.TabColour
        btnCollapseExpand.StateStyles.HotFormatStyle.BackColorGradient = BrivaBexStandardAppearanceLibrary.TabColourGradient

        btnIcon.StateStyles.FormatStyle.BackColor = btnHeading.StateStyles.FormatStyle.BackColor
        btnIcon.StateStyles.FormatStyle.BackColorGradient = btnHeading.StateStyles.FormatStyle.BackColorGradient
        btnIcon.StateStyles.FormatStyle.ForeColor = btnHeading.StateStyles.FormatStyle.ForeColor
    End Sub


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not IsCollapsed Then
            ' Nothing is drawn when the invalidated area lies entirely within the heading.
            If e.ClipRectangle.Bottom <= btnHeading.DisplayRectangle.Bottom Then Exit Sub

            For index As Integer = 0 To m_DisplayValues.Length - 1
                Dim sDisplayItem As String = m_DisplayValues(index)

                ' When values were truncated, the last painted line is replaced with "..." to show
                ' that more exist.
                If TotalValueCount > (m_DisplayValues.Count) AndAlso index = m_DisplayValues.Count - 1 Then
                    sDisplayItem = "..."
                End If

                With e.Graphics
                    ' Each line is indented 15 pixels and stacked below the heading; with a
                    ' 25-pixel heading, index 2 starts at y = 25 + 20 * 2 = 65 and is 19 high.
                    Dim Rect As New Rectangle(15, btnHeading.Height + (LabelHeight + 1) * index, Width - 15, LabelHeight)
                    If index Mod 2 = 0 Then
                        .FillRectangle(ItemBrush, Rect)
                    Else
                        .FillRectangle(ItemBrushAlternate, Rect)
                    End If

                    .DrawString(sDisplayItem, Font, ItemTextBrush, Rect)
                End With
            Next
        End If
    End Sub

    Private Sub FENSALIXCriteriaPanelItem_Click(sender As Object, e As EventArgs) Handles btnHeading.Click, Me.Click

        If Not Me.IsUserEditable Then Return

        ' The flag only chooses between placing the form just below this item, clamped so it stays
        ' within the calling form, and centring it on the parent. Both paths open it through
        ' OpenChildForm with this row's ID as the token that m_CallingForm_ChildFormClosed later
        ' matches, then call Initialise.
        Dim CriteriaForm As CCCbaseCriteriaForm = FENSALIXCriteriaFormFactory.CreateCriteriaForm(m_row, m_ReportUserViews)

        Dim ShowNonModally As Boolean = False

        If CallingForm.CallingForm Is Nothing Then
            ShowNonModally = True
        End If

        If ShowNonModally Then
            CriteriaForm.StartPosition = FormStartPosition.Manual
            Dim FormLocation As Point = FENSALIXFormLibrary.GetLocationOfControlOnForm(Me)
            Dim FormRectangle As Rectangle = CriteriaForm.Bounds
            FormRectangle.Location = New Point(FormLocation.X, FormLocation.Y + Me.Height)
            FormRectangle = FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnParentForm(FormRectangle, CallingForm)

            CallingForm.OpenChildForm(CriteriaForm, m_row.DataViewCriteriaExpressionID.ToString, FormRectangle.Location)

            CriteriaForm.Initialise(m_row, m_ReportUserViews)

        Else
            CriteriaForm.StartPosition = FormStartPosition.CenterParent
            CallingForm.OpenChildForm(CriteriaForm, m_row.DataViewCriteriaExpressionID.ToString, Nothing)

            CriteriaForm.Initialise(m_row, m_ReportUserViews)
        End If
    End Sub

    Private Sub m_CallingForm_ChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs)
        ' Every item on the form is subscribed to the same event, so the token check keeps only
        ' the form opened for this row.
        If Me.IsDisposed Then Return
        If e.FormOpeningToken <> m_row.DataViewCriteriaExpressionID.ToString Then Return

        Dim form As Form = TryCast(sender, Form)

        ' Only an OK result from a form derived from CCCbaseCriteriaForm triggers a refresh;
        ' IsSubclassOf excludes that base type itself.
        If form IsNot Nothing AndAlso form.DialogResult = DialogResult.OK Then
            If form.GetType().IsSubclassOf(GetType(CCCbaseCriteriaForm)) Then
                UpdateCriteriaList(True)
            End If
        End If
    End Sub


    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' The refresh runs even when ClearCriteriaValues returned early for a read-only row, but
        ' the button is hidden in that case.
        ClearCriteriaValues()
        UpdateCriteriaList(True)
    End Sub

    Public Sub ClearCriteriaValues()
        If Not Me.IsUserEditable Then Return

        VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.ClearCriteriaValue(m_row)
    End Sub

    ''' <summary>
    ''' Refreshes this item first so its new height is known. The panel then either reacts to
    ''' changed values or, for a collapse or expand, only re-lays out its items; with no parent
    ''' panel, only this item updates.
    ''' </summary>
    Private Sub UpdateCriteriaList(HasCriteriaBeenUpdated As Boolean)
        UpdateThisCriteriaItem()

        Dim panel As FENSALIXCriteriaPanel = FENSALIXFormLibrary.FindParent(Of FENSALIXCriteriaPanel)(Me)
        If panel IsNot Nothing Then
            If HasCriteriaBeenUpdated Then
                panel.CriteriaValuesUpdated()
            Else
                panel.ResizeCriteriaItemControls()
            End If
        End If
    End Sub

    Private Sub btnCollapseExpand_Click(sender As Object, e As EventArgs) Handles btnCollapseExpand.Click
        ' Passing False means only the layout changes, so the panel is not told that values were
        ' updated.
        IsCollapsed = Not IsCollapsed
        UpdateCriteriaList(False)
    End Sub

    Private Sub FENSALIXCriteriaPanelItem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Detaches from the long-lived calling form so it does not keep calling into this disposed
        ' item; the brushes and font created here are released as well.
        If m_CallingForm IsNot Nothing Then
            RemoveHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
        End If
        If m_tooltip IsNot Nothing Then
            m_tooltip.Dispose()
        End If
        ItemTextBrush.Dispose()
        ItemBrush.Dispose()
        ItemBrushAlternate.Dispose()
        If m_HeadingBoldFont IsNot Nothing Then
            m_HeadingBoldFont.Dispose()
        End If

    End Sub


End Class
