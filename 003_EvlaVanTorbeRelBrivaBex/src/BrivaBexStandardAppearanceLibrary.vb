' Holds the application's shared colour, style and scaling state and pushes it onto WinForms and
' Janus controls. Base colours come from a named theme or from saved settings through
' LoadColourThemeFromSettings and ApplyTheme. Derived colours (read-only fields, grid rows, tab
' gradients, info colours and others) are computed lazily in their getters and cached in private
' fields, where Color.Empty means not yet computed. Setters of base colours write Empty into the
' dependent caches, so the order in which base colours are assigned decides which values survive.
' SetStandardFormAppearance walks a control tree, picks a styling branch by control type and
' recurses into children, menus, tab pages and grid drop-downs. The scaling members multiply
' sizes, fonts and images by a factor chosen by ScaleMode.
Imports System.Drawing.Drawing2D
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeLibrary
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXColourLibrary
Imports System.Windows.Forms.Form
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXImageLibrary
Imports Janus.Windows.EditControls
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXGridAndReportProperties
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports EvlaVan.TorbeRel.VallaDor.CCCHSLColour
Imports EvlaVan.TorbeRel.VallaDor

Public Class BrivaBexStandardAppearanceLibrary

    ''' <summary>
    ''' Default Janus visual styles read by the styling routines below. They are plain shared fields
    ''' holding enum values, so changing one affects only controls styled after the change.
    ''' </summary>
    Public Shared UIVisualStyle As Janus.Windows.UI.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
    Public Shared GridVisualStyle As Janus.Windows.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Public Shared UIGridVisualStyle As Janus.Windows.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
    Public Shared CalVisualStyle As Janus.Windows.CalendarCombo.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Public Shared TabVisualStyle As Janus.Windows.UI.Tab.TabVisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
    Public Shared PanelVisualStyle As Janus.Windows.UI.Dock.PanelVisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.VSNet
    Public Shared DockingStyleMode As Janus.Windows.UI.Dock.DockingStyleMode = Janus.Windows.UI.Dock.DockingStyleMode.VisualStudio2005

    ''' <summary>
    ''' When False, the FENSALIXCommandButton branch of SetStandardFormAppearance is skipped and
    ''' such buttons are matched by whichever later type test fits them.
    ''' </summary>
    Public Shared Property UseNewStyleForButtonHighlight As Boolean = True
    Public Shared Property UseNewStyleRHSForCommands As Boolean = True
    Public Shared Property UseNewStyleRHSForContextPanel As Boolean = True
    ''' <summary>
    ''' Used as both the top and the bottom margin of every root-table column in
    ''' SetStandardGridProperties.
    ''' </summary>
    Public Shared Property UseNewStyleGridRowPadding As Integer = 6
    ''' <summary>
    ''' Vertical and horizontal padding given to every ToolStripItem by SetToolStipItemStyle,
    ''' including items nested in drop-downs.
    ''' </summary>
    Public Shared Property MenuTopBottomPadding As Integer = 2
    Public Shared Property MenuLeftRightPadding As Integer = 3

    Public Shared Property LabelsUseColons As Boolean = True

    ''' <summary>
    ''' Obsolete with the error flag False, so callers get a compiler warning only; the call is
    ''' forwarded unchanged.
    ''' </summary>
    <Obsolete("Please now use FENSALIXColourThemeLibrary.GetThemes()", False)>
    Public Shared Function GetThemes() As FENSALIXColourTheme()
        Return FENSALIXColourThemeLibrary.GetThemes()
    End Function

    ''' <summary>
    ''' Returns the first theme whose ThemeName matches using an ordinal, case-insensitive
    ''' comparison, so "default" finds a theme named "Default". Returns Nothing when no theme in the
    ''' list matches.
    ''' </summary>
    Public Shared Function FindTheme(ThemeName As String) As FENSALIXColourTheme
        Dim AllThemes = FENSALIXColourThemeLibrary.GetThemes()

        For Each Theme In AllThemes
            If String.Equals(Theme.ThemeName, ThemeName, StringComparison.OrdinalIgnoreCase) Then
                Return Theme
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' An unknown name falls back to the theme called "Default", and that theme's name is written
    ''' back to My.Settings.ColourTheme so the next load asks for a name that resolves.
    ''' </summary>
    Public Shared Sub ApplyTheme(ThemeName As String)
        Dim theme = FindTheme(ThemeName)

        ' If we didn't find the theme then revert to Default
        If theme Is Nothing Then
            theme = FindTheme("Default")
            My.Settings.ColourTheme = theme.ThemeName
        End If

        ApplyTheme(theme)
    End Sub

    ''' <summary>
    ''' Copies a theme's base colours into the shared properties; a Nothing theme is ignored and
    ''' leaves every current colour in place. The assignment order matters because each setter
    ''' clears caches derived from its colour.
    ''' </summary>
    Public Shared Sub ApplyTheme(theme As FENSALIXColourTheme)
        If theme IsNot Nothing Then
            With theme
                ' ControlBackgroundColour must come first: its setter empties
                ' ControlBackgroundLightColour, ReadOnlyColourField, ReadOnlyColourGridCell and
                ' others, which would otherwise discard the light colour assigned on the next
                ' line.
                ControlBackgroundColour = .ControlBackgroundColour
                ControlBackgroundLightColour = .ControlBackgroundLightColour
                ControlTextColour = .ControlTextColour
                WindowBackgroundColour = .WindowBackgroundColour
                WindowTextColour = .WindowTextColour

                ' The theme's window highlight becomes the grid highlight. Under classic colours
                ' the GridHighlightColour setter passes it through TweakHighlightColour, which
                ' reads the grid text colour, so this has to follow the text colours assigned
                ' above.
                GridHighlightColour = .WindowHighlightColour
                ' TabColour's setter clears TabHighlightColour and both tab gradients, so
                ' TabHighlightColour is assigned after it; the gradients stay Empty here and are
                ' derived on first read.
                TabColour = .TabColour
                TabHighlightColour = .TabHighlightColour
                TabTextColour = .TabTextColour
            End With

        End If

    End Sub

    ''' <summary>
    ''' Theme name used only on the first call to LoadColourThemeFromSettings, to seed the saved
    ''' ColourTheme setting; it is trimmed before use.
    ''' </summary>
    Public Shared Property DefaultTheme As String

    ''' <summary>
    ''' Picks the theme name and loads colours. The name is the trimmed DefaultTheme on the first
    ''' run when one is set, otherwise the saved ColourTheme, otherwise "Default". For example, a
    ''' first run with DefaultTheme " Dark " saves and applies "Dark"; a later run whose saved
    ''' ColourTheme is "Windows" rewrites it to "Default" and applies that.
    ''' </summary>
    Public Shared Sub LoadColourThemeFromSettings()
        Dim DefaultThemeToUse As String = Nothing

        ' ColourHasThemeBeenDefaultedIn is set True whether or not DefaultTheme had a value, so
        ' the seeding happens at most once per settings store and a theme the user chose later is
        ' not overwritten on each start.
        If My.Settings.ColourHasThemeBeenDefaultedIn = False Then
            If Len(DefaultTheme) > 0 Then
                DefaultThemeToUse = Trim(DefaultTheme)
                My.Settings.ColourTheme = DefaultThemeToUse
            End If
            My.Settings.ColourHasThemeBeenDefaultedIn = True
        End If

        ' A saved name of "Windows" is migrated to "Default" and persisted before the name is
        ' chosen.
        If My.Settings.ColourTheme = "Windows" Then
            My.Settings.ColourTheme = "Default"
        End If

        If Len(DefaultThemeToUse) = 0 Then
            DefaultThemeToUse = My.Settings.ColourTheme
        End If
        If Len(DefaultThemeToUse) = 0 Then DefaultThemeToUse = "Default"

        ' The "Custom" theme takes each colour from its own saved setting instead of a theme
        ' object, in the same order as ApplyTheme so the setters' cache resets do not wipe colours
        ' just assigned.
        If DefaultThemeToUse = "Custom" Then
            ControlBackgroundColour = My.Settings.ColourControlBackground
            ControlBackgroundLightColour = My.Settings.ColourControlBackgroundLight
            ControlTextColour = My.Settings.ColourControlText

            WindowBackgroundColour = My.Settings.ColourWindowBackground
            WindowTextColour = My.Settings.ColourWindowText

            GridHighlightColour = My.Settings.ColourHighlight
            TabColour = My.Settings.ColourTab
            TabHighlightColour = My.Settings.ColourTabHighlight
            TabTextColour = My.Settings.ColourTabText
        Else
            ApplyTheme(DefaultThemeToUse)
        End If

        ' Except for the "Windows Classic" theme, both tab gradients are made equal to their base
        ' colours, so the vertical tab gradients built in SetDefaultUiStateStyles paint one flat
        ' colour. This must run after the colours above, because assigning TabColour or
        ' TabHighlightColour resets these gradients to Empty.
        If My.Settings.ColourTheme <> "Windows Classic" Then
            TabColourGradient = TabColour
            TabHighlightColourGradient = TabHighlightColour
        End If

    End Sub

    ''' <summary>
    ''' Marked obsolete with the error flag True, so any use of these properties fails to compile;
    ''' nothing in this class reads them.
    ''' </summary>
    <Obsolete("Please now use FENSALIXColourThemeLibrary.DefaultThemeColour", True)>
    Public Shared Property DefaultThemeColour As Color?

    <Obsolete("Please now use FENSALIXColourThemeLibrary.DefaultDarkThemeColour", True)>
    Public Shared Property DefaultDarkThemeColour As Color

    <Obsolete("Please now use FENSALIXColourThemeLibrary.DefaultControlBackgroundColour", True)>
    Public Shared Property DefaultControlBackgroundColour As Color = Color.FromArgb(255, 234, 234, 234)

    <Obsolete("Please now use FENSALIXColourThemeLibrary.DefaultTabColour", True)>
    Public Shared Property DefaultTabColour As Color

    <Obsolete("Please now use FENSALIXColourThemeLibrary.DefaultTabHighlightColour", True)>
    Public Shared Property DefaultTabHighlightColour As Color

    ''' <summary>
    ''' The primary core-command colour follows the current grid highlight and therefore changes
    ''' with the theme, while the danger and success colours below are fixed ARGB values.
    ''' </summary>
    Public Shared ReadOnly Property CoreCommandColourPrimary As Color
        Get
            Return GridHighlightColour
        End Get
    End Property

    Public Shared ReadOnly Property CoreCommandColourDanger As Color
        Get
            Return Color.FromArgb(255, 220, 53, 69)
        End Get
    End Property

    Public Shared ReadOnly Property CoreCommandColourSuccess As Color
        Get
            Return Color.FromArgb(255, 0, 130, 59)
        End Get
    End Property

    ''' <summary>
    ''' Maps a presentation type to a command button colour; Basic and any value not listed return
    ''' Color.Empty.
    ''' </summary>
    Public Shared Function GetCoreCommandColour(MessagePresentationType As MessagePresentationType) As Color
        Select Case MessagePresentationType
            Case MessagePresentationType.Basic
                Return Color.Empty
            Case MessagePresentationType.Danger
                Return CoreCommandColourDanger
            Case MessagePresentationType.Primary
                Return CoreCommandColourPrimary
            Case MessagePresentationType.Success
                Return CoreCommandColourSuccess
            Case Else
                Return Color.Empty
        End Select
    End Function

    ''' <summary>
    ''' Background for read-only grid rows, computed once and cached. It starts from the control and
    ''' window backgrounds blended with factor 5; outside high contrast, when the grid text is
    ''' darker than that blend, lightness is raised to at least 0.92 and saturation capped at 0.5.
    ''' Example: text at L 0.05 over a blend at L 0.85, S 0.6 gives L 0.92, S 0.5; dark-theme text
    ''' at L 0.9 over a blend at L 0.2 keeps the blend unchanged.
    ''' </summary>
    Public Shared Property ReadOnlyColourGridCell As Color
        Get
            If m_ReadOnlyGridColour = Color.Empty Then
                Dim GridColour = CCCHSLColour.BlendColours(ControlBackgroundColour, WindowBackgroundColour, 5)

                Dim GridHslColour = RGB_to_HSL(ReadOnlyColourGridCellText)
                Dim ControlHslColour = RGB_to_HSL(GridColour)

                Dim LDifference As Single = Math.Abs(GridHslColour.L - ControlHslColour.L)

                If IsHighContrastTheme = False Then
                    If GridHslColour.L < ControlHslColour.L Then
                        ' grid is lighter than the available text
                        If ControlHslColour.L < 0.92 Then
                            ' Grid not light enough generally - make the grid background lighter to improve contrast and reduce saturation
                            ControlHslColour.L = 0.92
                        End If
                        ' The saturation cap sits inside the lighter-grid test, so schemes whose
                        ' text is lighter than the grid keep their saturation.
                        If ControlHslColour.S > 0.5 Then
                            ' Also reduce saturation as it can look washed out and makes it difficult for users with CVD or low intensity screens
                            ControlHslColour.S = 0.5
                        End If
                    End If
                End If

                m_ReadOnlyGridColour = HSL_to_RGB(ControlHslColour)
            End If

            Return m_ReadOnlyGridColour

        End Get
        Set(value As Color)
            ' Assigning Empty forces a recompute on the next read. The alternate stripe colour is
            ' derived from this one, so it is cleared too; this is how ControlBackgroundColour's
            ' setter invalidates both.
            m_ReadOnlyGridColour = value

            ' Need to reset the background colour too
            ReadOnlyColourGridCellAlternate = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Stripe colour for alternate grid rows, derived from ReadOnlyColourGridCell through
    ''' ModifyBrightness with a factor picked by that colour's lightness: below 0.3 uses 1.05, above
    ''' 0.9 uses 0.98, anything else 1.02. A cell colour at L 0.92, as the light-theme adjustment
    ''' above produces, takes the 0.98 branch. In high contrast the stripe equals the cell colour.
    ''' </summary>
    Public Shared Property ReadOnlyColourGridCellAlternate As Color
        Get
            If m_ReadOnlyGridColourAlternate = Color.Empty Then
                If IsHighContrastTheme Then
                    m_ReadOnlyGridColourAlternate = ReadOnlyColourGridCell
                Else
                    Dim HslColour = RGB_to_HSL(ReadOnlyColourGridCell)

                    If HslColour.L < 0.3 Then
                        ' Generally striping of grid background means that rows alternate in colour
                        ' For light colour schemes, the difference between the two colours should be:
                        '    (a) sufficiently dark for most users with a reasonable monitor to notice the difference
                        '    (b) not too dark so that the difference in luminosity doesn't create conflicts when dealing with colour vision deficiency and low contrast monitors
                        '    (c) the alternating rows colour is typically a darker colour than the main background
                        '        because rows are perceived differently depending on the background colour
                        m_ReadOnlyGridColourAlternate = ModifyBrightness(ReadOnlyColourGridCell, 1.05)
                    ElseIf HslColour.L > 0.9 Then
                        m_ReadOnlyGridColourAlternate = ModifyBrightness(ReadOnlyColourGridCell, 0.98)
                    Else
                        m_ReadOnlyGridColourAlternate = ModifyBrightness(ReadOnlyColourGridCell, 1.02)
                    End If
                End If
            End If

            Return m_ReadOnlyGridColourAlternate
        End Get
        Set(value As Color)
            m_ReadOnlyGridColourAlternate = value
        End Set
    End Property

    ''' <summary>
    ''' Text on read-only grid rows: the system GrayText when both classic colours and high contrast
    ''' are detected, otherwise ControlTextColour. This cache is cleared by the WindowTextColour
    ''' setter rather than ControlTextColour's, which is why ApplyTheme and the Custom branch assign
    ''' WindowTextColour after ControlTextColour.
    ''' </summary>
    Public Shared Property ReadOnlyColourGridCellText As Color
        Get
            If m_ReadOnlyGridColourText = Color.Empty Then
                If IsUsingWindowsClassicColours AndAlso IsHighContrastTheme Then
                    m_ReadOnlyGridColourText = EnsureColourHasNoTransparency(SystemColors.GrayText)
                Else
                    m_ReadOnlyGridColourText = ControlTextColour
                End If
            End If

            Return m_ReadOnlyGridColourText
        End Get
        Set(value As Color)
            m_ReadOnlyGridColourText = value
        End Set
    End Property

    ''' <summary>
    ''' Background for read-only text fields: the control background blended with the editable field
    ''' colour using factor 2, cached until ControlBackgroundColour is assigned or Empty is set
    ''' here.
    ''' </summary>
    Public Shared Property ReadOnlyColourField As Color
        Get
            If m_ReadOnlyColourField = Color.Empty Then
                m_ReadOnlyColourField = CCCHSLColour.BlendColours(ControlBackgroundColour, EditableColourField, 2)
            End If
            Return m_ReadOnlyColourField
        End Get
        Set(value As Color)
            m_ReadOnlyColourField = value
        End Set
    End Property

    ''' <summary>
    ''' Text for read-only fields: GrayText under classic high contrast, otherwise the editable text
    ''' blended toward the control background with factor 2. EditableColourFieldText's setter clears
    ''' this cache.
    ''' </summary>
    Public Shared Property ReadOnlyColourFieldText As Color
        Get
            If m_ReadOnlyColourFieldText = Color.Empty Then
                If IsUsingWindowsClassicColours AndAlso IsHighContrastTheme Then
                    m_ReadOnlyColourFieldText = EnsureColourHasNoTransparency(SystemColors.GrayText)
                Else
                    m_ReadOnlyColourFieldText = CCCHSLColour.BlendColours(EditableColourFieldText, ControlBackgroundColour, 2)
                End If
            End If
            Return m_ReadOnlyColourFieldText
        End Get
        Set(value As Color)
            m_ReadOnlyColourFieldText = value
        End Set
    End Property

    ''' <summary>
    ''' The editable field background defaults to the window background; WindowBackgroundColour's
    ''' setter clears this cache so the default tracks the window colour.
    ''' </summary>
    Public Shared Property EditableColourField As Color
        Get
            If m_EditableColourField = Color.Empty Then m_EditableColourField = WindowBackgroundColour
            Return m_EditableColourField
        End Get
        Set(value As Color)
            m_EditableColourField = value
        End Set
    End Property

    ''' <summary>
    ''' Editable field text defaults to WindowTextColour. Its setter also clears the read-only field
    ''' text and grid header text, both of which are blends of this colour.
    ''' </summary>
    Public Shared Property EditableColourFieldText As Color
        Get
            If m_EditableColourFieldText = Color.Empty Then m_EditableColourFieldText = WindowTextColour
            Return m_EditableColourFieldText
        End Get
        Set(value As Color)
            m_EditableColourFieldText = value
            ReadOnlyColourFieldText = Color.Empty
            GridHeaderForeColour = Color.Empty
        End Set
    End Property

    ''' <summary>
    ''' Grid header text: the editable text blended toward the control background with factor 1. It
    ''' is cleared when the editable text, control background or dark control background is
    ''' assigned.
    ''' </summary>
    Public Shared Property GridHeaderForeColour As Color
        Get
            If m_GridHeaderForeColour = Color.Empty Then
                m_GridHeaderForeColour = CCCHSLColour.BlendColours(EditableColourFieldText, ControlBackgroundColour, 1)
            End If
            Return m_GridHeaderForeColour
        End Get
        Set(value As Color)
            m_GridHeaderForeColour = value
        End Set
    End Property

    ''' <summary>
    ''' Cache fields for the lazily derived colours. Color.Empty in any of them means derive on the
    ''' next read, and setters write Empty to invalidate.
    ''' </summary>
    Private Shared m_ReadOnlyGridColour As Color = Color.Empty
    Private Shared m_ReadOnlyGridColourAlternate As Color = Color.Empty

    Private Shared m_ReadOnlyGridColourText As Color = Color.Empty

    Private Shared m_ReadOnlyColourField As Color = Color.Empty
    Private Shared m_ReadOnlyColourFieldText As Color = Color.Empty

    Private Shared m_EditableColourField As Color = Color.Empty    ' fonts get displayed on this background colour in text boxes etc
    Private Shared m_EditableColourFieldText As Color = Color.Empty

    Private Shared m_GridHeaderForeColour As Color = Color.Empty

    Private Shared m_GridHighlightColour As Color = Color.Empty
    ''' <summary>
    ''' The only colour cache with a non-Empty start: white. Its getter does no derivation, so
    ''' assigning Empty would leave it Empty.
    ''' </summary>
    Private Shared m_GridHighlightTextColour As Color = Color.White

    Private Shared m_TabColour As Color = Color.Empty
    Private Shared m_TabColourGradient As Color = Color.Empty
    Private Shared m_TabTextColour As Color = Color.Empty
    Private Shared m_TabHighlightColour As Color = Color.Empty
    Private Shared m_TabHighlightColourGradient As Color = Color.Empty

    Private Shared m_ControlBackgroundColour As Color = Color.Empty
    Private Shared m_ControlBackgroundDarkColour As Color = Color.Empty
    Private Shared m_ControlBackgroundDarkDarkColour As Color = Color.Empty
    Private Shared m_ControlBackgroundLightColour As Color = Color.Empty

    Private Shared m_ControlTextColour As Color = Color.Empty

    Private Shared m_WindowBackgroundColour As Color = Color.Empty
    Private Shared m_WindowTextColour As Color = Color.Empty

    Private Shared m_InfoColour As Color = Color.Empty
    Private Shared m_InfoTextColour As Color = Color.Empty

    Private Shared m_InfoColourDark As Color = Color.Empty
    Private Shared m_InfoColourHighlight As Color = Color.Empty

    ''' <summary>
    ''' When True, focusable controls styled by SetStandardFormAppearance get GotFocus and LostFocus
    ''' handlers that draw and erase a border on their parent.
    ''' </summary>
    Public Shared Property DisplayFocusColourOnControls As Boolean = False
    ''' <summary>
    ''' Pen width, in pixels, of the focus border and of its offset outside the control's bounds.
    ''' </summary>
    Private Shared HighlightPenWidth As Integer = 1

    ''' <summary>
    ''' Colour table for ToolStripProfessionalRenderer, built from the shared library colours; each
    ''' getter reads the shared value current at the moment it is called.
    ''' </summary>
    Public Class FENSALIXToolstripColourTable
        Inherits ProfessionalColorTable

        Public Sub New()
            ' Turning off UseSystemColors stops the base ProfessionalColorTable from using
            ' SystemColors for members not overridden here.
            Me.UseSystemColors = False
        End Sub


        Public ReadOnly Property FENSALIXToolstripColourBorderColour As Color
            Get
                Return ControlBackgroundColour
            End Get
        End Property

        Public ReadOnly Property FENSALIXToolstripColourButtonSelectedColour As Color
            Get
                Return BrivaBexStandardAppearanceLibrary.GridHighlightColour
            End Get
        End Property

        ''' <summary>
        ''' Focus highlight for menus: the tab highlight blended toward the tab colour with factor
        ''' 1. Used for selected, pressed and bordered menu items and the middle and end of the
        ''' revealed image margin.
        ''' </summary>
        Public ReadOnly Property FENSALIXToolstripColourFocussedHighlight As Color
            Get
                Return CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.TabHighlightColour, BrivaBexStandardAppearanceLibrary.TabColour, 1)
            End Get
        End Property

        ''' <summary>
        ''' Left image margin of drop-down menus: the control background blended toward its light
        ''' variant with factor 5.
        ''' </summary>
        Public ReadOnly Property FENSALIXToolstripColourLeftHandPanel As Color
            Get
                Return CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ControlBackgroundColour, BrivaBexStandardAppearanceLibrary.ControlBackgroundLightColour, 5)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuStripGradientBegin As Color
            Get
                Return FENSALIXToolstripColourBorderColour
            End Get
        End Property

        Public Overrides ReadOnly Property MenuStripGradientEnd As Color
            Get
                Return FENSALIXToolstripColourBorderColour
            End Get
        End Property


        Public Overrides ReadOnly Property MenuBorder As Color
            Get
                Return FENSALIXToolstripColourBorderColour
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
            Get
                Return FENSALIXToolstripColourLeftHandPanel
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
            Get
                Return FENSALIXToolstripColourLeftHandPanel
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
            Get
                Return FENSALIXToolstripColourLeftHandPanel
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin As Color
            Get
                Return BrivaBexStandardAppearanceLibrary.TabHighlightColourGradient
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property

        Public Overrides ReadOnly Property ButtonPressedHighlight As Color
            Get
                Return FENSALIXToolstripColourButtonSelectedColour
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlight As Color
            Get
                Return FENSALIXToolstripColourButtonSelectedColour
            End Get
        End Property
        ''' <summary>
        ''' The pressed gradient start keeps the base-class value, while the other button states use
        ''' the grid highlight.
        ''' </summary>
        Public Overrides ReadOnly Property ButtonPressedGradientBegin As Color
            Get
                Return MyBase.ButtonPressedGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedBorder As Color
            Get
                Return FENSALIXToolstripColourButtonSelectedColour
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin As Color
            Get
                Return FENSALIXToolstripColourButtonSelectedColour
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd As Color
            Get
                Return FENSALIXToolstripColourButtonSelectedColour
            End Get
        End Property

        ''' <summary>
        ''' The middle stop of the selected-button gradient is the control background, between two
        ''' grid-highlight stops.
        ''' </summary>
        Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As Color
            Get
                Return ControlBackgroundColour
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemBorder As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelected As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Color
            Get
                Return FENSALIXToolstripColourFocussedHighlight
            End Get
        End Property


    End Class


    ''' <summary>
    ''' Selection colour for grids, menus and primary core commands. An Empty cache falls back to a
    ''' fixed ARGB value. Under classic colours the setter stores TweakHighlightColour(value)
    ''' instead of the value, so reading it back can differ from what was assigned.
    ''' </summary>
    Public Shared Property GridHighlightColour As Color
        Get
            If m_GridHighlightColour = Color.Empty Then
                m_GridHighlightColour = Color.FromArgb(-8281401)
            End If
            Return m_GridHighlightColour
        End Get
        Set(value As Color)
            If IsUsingWindowsClassicColours Then
                m_GridHighlightColour = TweakHighlightColour(value)
            Else
                m_GridHighlightColour = value
            End If
        End Set
    End Property

    Public Shared Property GridHighlightTextColour As Color
        Get
            Return m_GridHighlightTextColour
        End Get
        Set(value As Color)
            m_GridHighlightTextColour = value
        End Set
    End Property

    ''' <summary>
    ''' Adjusts a highlight for classic colours. When both the grid text and the highlight are below
    ''' lightness 0.7, the highlight is raised to 0.7. If the text's saturation is under 0.5 and the
    ''' highlight's is above 0.3, alpha becomes 100 out of 255. Example: black text (L 0, S 0) with
    ''' a highlight at L 0.4, S 0.6 yields L 0.7, S 0.6 at alpha 100.
    ''' </summary>
    Private Shared Function TweakHighlightColour(InitialHighlightColour As Color) As Color
        Dim NewHighlightColour As Color

        Dim TextColourTextCCCHSL = RGB_to_HSL(ReadOnlyColourGridCellText)
        Dim CurrentHighlightColourOnCommandButtonColourThemeCCCHSL = RGB_to_HSL(InitialHighlightColour)

        If TextColourTextCCCHSL.L < 0.7 AndAlso CurrentHighlightColourOnCommandButtonColourThemeCCCHSL.L < 0.7 Then
            ' Original highlight was too dark and lacked contrast with the text
            CurrentHighlightColourOnCommandButtonColourThemeCCCHSL.L = 0.7
        End If
        ' The RGB colour is rebuilt after the lightness change; the saturation test below still
        ' reads the HSL object, whose S was not altered.
        NewHighlightColour = HSL_to_RGB(CurrentHighlightColourOnCommandButtonColourThemeCCCHSL)

        If TextColourTextCCCHSL.S < 0.5 AndAlso CurrentHighlightColourOnCommandButtonColourThemeCCCHSL.S > 0.3 Then
            ' For colour vision deficient users and those with low contrast monitors they will have trouble seeing the difference between saturated/non saturated colours
            ' Add transparency to help
            NewHighlightColour = Color.FromArgb(100, NewHighlightColour)
        End If

        Return NewHighlightColour

    End Function

    ''' <summary>
    ''' Background of the empty part of the tab strip and base of all tab styles, defaulting to ARGB
    ''' 255, 216, 223, 228. Assigning it clears TabColourGradient, TabHighlightColour and
    ''' TabHighlightColourGradient, so any of those meant to stick must be assigned afterwards.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared Property TabColour As Color
        Get
            If m_TabColour = Color.Empty Then m_TabColour = Color.FromArgb(255, 216, 223, 228) ' The colour of the empty part of the tabstrip
            Return m_TabColour
        End Get
        Set(value As Color)
            m_TabColour = value
            ' Reset the gradient as it needs to reflect the base colour
            TabColourGradient = Color.Empty

            ' Might as well reset the highlight colours at the same time though as the user (or developer) will have to reset them manually and they might get confused otherwise
            TabHighlightColour = Color.Empty

            ' Also need to ensure the highlight gradient is updated as well
            TabHighlightColourGradient = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Top of the vertical tab gradient. Classic colours blend two inactive-caption system colours;
    ''' high contrast uses TabColour itself; otherwise TabColour gets brightness factor 1.5 and then
    ''' saturation factor 0.5. LoadColourThemeFromSettings overwrites it with TabColour for every
    ''' theme except "Windows Classic".
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared Property TabColourGradient As Color
        Get
            If m_TabColourGradient = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_TabColourGradient = EnsureColourHasNoTransparency(BlendColours(SystemColors.GradientInactiveCaption, SystemColors.InactiveCaption, 1))
                ElseIf IsHighContrastTheme Then
                    m_TabColourGradient = TabColour
                Else
                    m_TabColourGradient = ModifySaturation(ModifyBrightness(TabColour, 1.5), 0.5)
                End If
            End If
            Return m_TabColourGradient
        End Get
        Set(value As Color)
            m_TabColourGradient = value
        End Set
    End Property

    ''' <summary>The colour with its lightness held within Min to Max; hue, saturation and alpha kept.</summary>
    Private Shared Function EnsureBrightnessIsInRange(ByVal Colour As Color, ByVal Min As Double, ByVal Max As Double) As Color
        ' Math.Min is applied last, so if Min exceeds Max the result is Max. Example: L 0.8
        ' clamped to 0 to 0.65 becomes 0.65, while L 0.4 stays 0.4.
        Dim Hsl As CCCHSLColour = RGB_to_HSL(Colour)
        Hsl.L = Math.Min(Math.Max(Hsl.L, Min), Max)
        Return HSL_to_RGB(Hsl)
    End Function

    ''' <summary>
    ''' Text for unselected tabs. Classic colours use InactiveCaptionText. Otherwise the tab colour
    ''' gets saturation factor 0.95, and near-grey tabs (S under 0.1) also brightness factor 0.6;
    ''' the original tab colour's HSL then chooses white, black or the adjusted shade clamped to
    ''' lightness 0.65. Example: a tab at L 0.87, S 0.18 fails the white test because L exceeds 0.8
    ''' and gets black; one at L 0.5, S 0.5 keeps the adjusted shade.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared Property TabTextColour As Color
        Get
            If m_TabTextColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_TabTextColour = EnsureColourHasNoTransparency(SystemColors.InactiveCaptionText)
                Else
                    Dim outColour As Color

                    outColour = ModifySaturation(TabColour, 0.95)

                    Dim HslColour = RGB_to_HSL(TabColour)

                    ' Both this test and the band tests below read the original TabColour's HSL,
                    ' not the adjusted outColour.
                    If HslColour.S < 0.1 Then
                        outColour = ModifyBrightness(outColour, 0.6)
                    End If

                    ' The low-lightness and low-saturation test runs first. A colour with S below
                    ' 0.2 gets white text only when its L is not above 0.8. Only colours that fall in
                    ' neither band are clamped to a brightness from 0 to 0.65.
                    If HslColour.L < 0.2 OrElse (HslColour.S < 0.2 AndAlso HslColour.L <= 0.8) Then
                        outColour = Color.White
                    ElseIf HslColour.L > 0.8 OrElse HslColour.S > 0.8 Then
                        outColour = Color.Black
                    Else
                        outColour = EnsureBrightnessIsInRange(outColour, 0, 0.65)
                    End If

                    m_TabTextColour = outColour
                End If
            End If

            Return m_TabTextColour
        End Get
        Set(value As Color)
            m_TabTextColour = value
        End Set
    End Property

    ''' <summary>
    ''' Colour of selected and hovered tabs. Classic colours use ActiveCaption. Otherwise TabColour
    ''' gets saturation factor 0.5, and a near-grey tab colour (S under 0.1) also brightness factor
    ''' 0.8. Its setter clears only the highlight gradient, so a later TabColour assignment discards
    ''' it.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared Property TabHighlightColour As Color
        Get
            If m_TabHighlightColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_TabHighlightColour = EnsureColourHasNoTransparency(SystemColors.ActiveCaption)
                Else
                    Dim OutColour = ModifySaturation(TabColour, 0.5)
                    If CCCHSLColour.RGB_to_HSL(TabColour).S < 0.1 Then OutColour = ModifyBrightness(OutColour, 0.8)
                    m_TabHighlightColour = OutColour
                End If
            End If

            Return m_TabHighlightColour
        End Get
        Set(value As Color)
            m_TabHighlightColour = value

            ' Ensure highlight gradient is reset so it reflects the new base highlight colour
            TabHighlightColourGradient = Color.Empty
        End Set
    End Property

    ''' <summary>
    ''' Top of the vertical gradient for highlighted tabs, derived like TabColourGradient but from
    ''' TabHighlightColour, or from the active-caption system colours under classic colours.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared Property TabHighlightColourGradient As Color
        Get
            If m_TabHighlightColourGradient = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_TabHighlightColourGradient = EnsureColourHasNoTransparency(BlendColours(SystemColors.GradientActiveCaption, SystemColors.ActiveCaption, 1))
                ElseIf IsHighContrastTheme Then
                    m_TabHighlightColourGradient = TabHighlightColour
                Else
                    m_TabHighlightColourGradient = ModifySaturation(ModifyBrightness(TabHighlightColour, 1.5), 0.5)
                End If
            End If
            Return m_TabHighlightColourGradient
        End Get
        Set(value As Color)
            m_TabHighlightColourGradient = value
        End Set
    End Property
    ''' <summary>
    ''' Text on highlighted tabs has no storage of its own and always equals
    ''' GridHighlightTextColour.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(False)>
    Public Shared ReadOnly Property TabHighlightTextColour As Color
        Get
            Return GridHighlightTextColour
        End Get
    End Property

    ''' <summary>
    ''' True when AreColoursSimilar reports the control and window backgrounds as similar for the
    ''' argument 3. Several derived colours then skip their lightening or striping, and the value is
    ''' recomputed on every read.
    ''' </summary>
    Public Shared ReadOnly Property IsHighContrastTheme As Boolean
        Get
            Dim CompareColours As Integer = 3
            Return AreColoursSimilar(ControlBackgroundColour, WindowBackgroundColour, CompareColours)
        End Get
    End Property

    ''' <summary>
    ''' Main control background, defaulting to ARGB 255, 234, 234, 234. Its setter clears every
    ''' cache derived from it: dark, dark-dark and light variants, read-only field, grid cell and
    ''' stripe, info colour and grid header text. It also determines IsUsingWindowsClassicColours.
    ''' </summary>
    Public Shared Property ControlBackgroundColour As Color
        Get
            If m_ControlBackgroundColour = Color.Empty Then
                m_ControlBackgroundColour = Color.FromArgb(255, 234, 234, 234)
            End If
            Return m_ControlBackgroundColour
        End Get
        Set(value As Color)
            m_ControlBackgroundColour = value
            ControlBackgroundDarkColour = Color.Empty
            ControlBackgroundDarkDarkColour = Color.Empty
            ControlBackgroundLightColour = Color.Empty
            ReadOnlyColourField = Color.Empty
            ReadOnlyColourGridCell = Color.Empty
            InfoColour = Color.Empty
            GridHeaderForeColour = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Borders of flat controls use the light background variant, so they change whenever
    ''' ControlBackgroundLightColour does.
    ''' </summary>
    Public Shared ReadOnly Property ControlBorderColour As Color
        Get
            Return ControlBackgroundLightColour
        End Get
    End Property

    ''' <summary>
    ''' Classic colours use ControlDark; otherwise the control background with saturation factor
    ''' 0.2. Used for resize bars, group borders and scroll bars.
    ''' </summary>
    Public Shared Property ControlBackgroundDarkColour As Color
        Get
            If m_ControlBackgroundDarkColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_ControlBackgroundDarkColour = EnsureColourHasNoTransparency(SystemColors.ControlDark)
                Else
                    m_ControlBackgroundDarkColour = ModifySaturation(ControlBackgroundColour, 0.2)
                End If
            End If

            Return m_ControlBackgroundDarkColour
        End Get
        Set(value As Color)
            m_ControlBackgroundDarkColour = value
            GridHeaderForeColour = Color.Empty

        End Set
    End Property
    ''' <summary>
    ''' Derived from ControlBackgroundDarkColour with brightness factor 0.7 outside classic colours;
    ''' used for the borders and grid lines of tabs, MDI tab strips and schedules.
    ''' </summary>
    Public Shared Property ControlBackgroundDarkDarkColour As Color
        Get
            If m_ControlBackgroundDarkDarkColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_ControlBackgroundDarkDarkColour = EnsureColourHasNoTransparency(SystemColors.ControlDarkDark)
                Else
                    m_ControlBackgroundDarkDarkColour = ModifyBrightness(ControlBackgroundDarkColour, 0.7)
                End If
            End If

            Return m_ControlBackgroundDarkDarkColour
        End Get
        Set(value As Color)
            m_ControlBackgroundDarkDarkColour = value
        End Set
    End Property

    ''' <summary>
    ''' The control background with brightness factor 1.5 outside classic colours; used for borders,
    ''' hover colours and menu side bars.
    ''' </summary>
    Public Shared Property ControlBackgroundLightColour As Color
        Get
            If m_ControlBackgroundLightColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_ControlBackgroundLightColour = EnsureColourHasNoTransparency(SystemColors.ControlLight)
                Else
                    m_ControlBackgroundLightColour = ModifyBrightness(ControlBackgroundColour, 1.5)
                End If
            End If

            Return m_ControlBackgroundLightColour
        End Get
        Set(value As Color)
            m_ControlBackgroundLightColour = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to ARGB 255, 14, 14, 14. Its setter clears InfoTextColour only, not the grid cell
    ''' text cache.
    ''' </summary>
    Public Shared Property ControlTextColour As Color
        Get
            If m_ControlTextColour = Color.Empty Then
                m_ControlTextColour = Color.FromArgb(255, 14, 14, 14)
            End If
            Return m_ControlTextColour
        End Get
        Set(value As Color)
            m_ControlTextColour = value
            InfoTextColour = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Defaults to opaque white; its setter clears EditableColourField, which derives from it.
    ''' </summary>
    Public Shared Property WindowBackgroundColour As Color
        Get
            If m_WindowBackgroundColour = Color.Empty Then
                m_WindowBackgroundColour = Color.FromArgb(255, 255, 255, 255)
            End If
            Return m_WindowBackgroundColour
        End Get
        Set(value As Color)
            m_WindowBackgroundColour = value
            EditableColourField = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Defaults to opaque black. Its setter clears the grid cell text and the editable field text,
    ''' and through the latter the read-only field text and grid header text.
    ''' </summary>
    Public Shared Property WindowTextColour As Color
        Get
            If m_WindowTextColour = Color.Empty Then
                m_WindowTextColour = Color.FromArgb(255, 0, 0, 0)
            End If
            Return m_WindowTextColour
        End Get
        Set(value As Color)
            m_WindowTextColour = value
            ReadOnlyColourGridCellText = Color.Empty    ' Changing the window colour should potentially change the grid colours 
            EditableColourFieldText = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Tooltip-style background: the system Info colour under classic colours, otherwise the
    ''' control background. Its setter clears the dark and highlight info caches through their
    ''' fields directly.
    ''' </summary>
    Public Shared Property InfoColour As Color
        Get
            If m_InfoColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_InfoColour = SystemColors.Info
                Else
                    m_InfoColour = ControlBackgroundColour
                End If

            End If
            Return m_InfoColour
        End Get
        Set(value As Color)
            m_InfoColour = value
            m_InfoColourDark = Color.Empty
            m_InfoColourHighlight = Color.Empty
        End Set
    End Property
    ''' <summary>
    ''' Text for info areas: the system InfoText under classic colours, otherwise ControlTextColour,
    ''' whose setter clears this cache.
    ''' </summary>
    Public Shared Property InfoTextColour As Color
        Get
            If m_InfoTextColour = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_InfoTextColour = SystemColors.InfoText
                Else
                    m_InfoTextColour = ControlTextColour
                End If

            End If
            Return m_InfoTextColour
        End Get
        Set(value As Color)
            m_InfoTextColour = value
        End Set
    End Property
    ''' <summary>
    ''' Classic colours give InfoColour itself under high contrast, otherwise InfoColour with
    ''' brightness factor 0.8 and saturation factor 2; non-classic colours reuse the dark control
    ''' background.
    ''' </summary>
    Public Shared Property InfoColourDark As Color
        Get
            If m_InfoColourDark = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    If IsHighContrastTheme Then
                        m_InfoColourDark = InfoColour
                    Else
                        m_InfoColourDark = ModifySaturation(ModifyBrightness(InfoColour, 0.8), 2)
                    End If
                Else
                    m_InfoColourDark = ControlBackgroundDarkColour
                End If
            End If
            Return m_InfoColourDark
        End Get
        Set(value As Color)
            m_InfoColourDark = value
        End Set
    End Property
    ''' <summary>
    ''' Classic colours brighten InfoColour by factor 1.5; otherwise the light control background is
    ''' reused.
    ''' </summary>
    Public Shared Property InfoColourHighlight As Color
        Get
            If m_InfoColourHighlight = Color.Empty Then
                If IsUsingWindowsClassicColours Then
                    m_InfoColourHighlight = ModifyBrightness(InfoColour, 1.5)
                Else
                    m_InfoColourHighlight = ControlBackgroundLightColour
                End If
            End If
            Return m_InfoColourHighlight
        End Get
        Set(value As Color)
            m_InfoColourHighlight = value
        End Set
    End Property

    ''' <summary>
    ''' Splitters share the tab highlight colour, so changing TabHighlightColour recolours them on
    ''' the next styling pass.
    ''' </summary>
    Public Shared ReadOnly Property SplitContainerColour As Color
        Get
            Return TabHighlightColour
        End Get
    End Property

    ''' <summary>
    ''' Styles a Janus docking panel manager; Nothing or design-time managers are left alone. A
    ''' manager whose Tag is "MainFormX" gets bordered panels, padding 3 and control-coloured
    ''' splitters; any other gets borderless panels, no padding and SplitContainerColour splitters
    ''' and resize bars.
    ''' </summary>
    Public Shared Sub SetUIPanelState(PanelManager As UIPanelManager)
        If PanelManager Is Nothing Then Exit Sub
        If BrivaBexLibrary.GetIsDesignTime(PanelManager.ContainerControl) Then Exit Sub

        FENSALIXCheck.CheckNotNothing(PanelManager, "PanelManager")

        PanelManager.UseThemes = False

        PanelManager.VisualStyle = PanelVisualStyle
        PanelManager.DockingStyleMode = DockingStyleMode

        PanelManager.BackColorAutoHideStrip = ControlBackgroundColour
        PanelManager.BackColorGradientAutoHideStrip = ControlBackgroundColour

        PanelManager.BackColorResizeBar = ControlBackgroundDarkColour
        PanelManager.BackColorGradientResizeBar = ControlBackgroundDarkColour
        With PanelManager.DefaultPanelSettings
            .CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.Close
            .CaptionHeight = GetScaledValue(20)

            ' Must run before the caption lines below, which copy the selected tab style this call
            ' fills in, so panel captions look like a selected tab.
            SetDefaultUiStateStyles(.TabStateStyles)
            .CaptionFormatStyle.BackColorAlphaMode = .TabStateStyles.SelectedFormatStyle.BackColorAlphaMode
            .CaptionFormatStyle.BackColor = .TabStateStyles.SelectedFormatStyle.BackColor
            ' The caption gradient end takes the selected BackColor rather than its
            ' BackColorGradient, so captions are drawn in a single colour.
            .CaptionFormatStyle.BackColorGradient = .TabStateStyles.SelectedFormatStyle.BackColor
            .CaptionFormatStyle.ForeColor = .TabStateStyles.SelectedFormatStyle.ForeColor
            .CaptionFormatStyle.Blend = .TabStateStyles.SelectedFormatStyle.Blend
            .CaptionFormatStyle.BlendGradient = .TabStateStyles.SelectedFormatStyle.BlendGradient
            .CaptionFormatStyle.Font = GetScaledDefaultFont()

            .ActiveCaptionFormatStyle.BackColorAlphaMode = .CaptionFormatStyle.BackColorAlphaMode
            .ActiveCaptionFormatStyle.BackColor = .CaptionFormatStyle.BackColor
            .ActiveCaptionFormatStyle.BackColorGradient = .CaptionFormatStyle.BackColorGradient
            .ActiveCaptionFormatStyle.ForeColor = .CaptionFormatStyle.ForeColor
            .ActiveCaptionFormatStyle.Blend = .CaptionFormatStyle.Blend
            .ActiveCaptionFormatStyle.BlendGradient = .CaptionFormatStyle.BlendGradient

            .CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Standard
            .ActiveCaptionMode = Janus.Windows.UI.Dock.ActiveCaptionMode.ActivePanel
            .BorderCaption = True

        End With

        ' CStr of a Nothing Tag yields an empty string, so untagged managers take the Else branch.
        If CStr(PanelManager.Tag) = "MainFormX" Then

            PanelManager.DefaultPanelSettings.BorderPanel = True
            PanelManager.PanelPadding.All = 3

            PanelManager.BackColorSplitter = ControlBackgroundColour
            PanelManager.BackColorGradientSplitter = ControlBackgroundColour

        Else
            PanelManager.DefaultPanelSettings.BorderPanel = False           'No border of the grid and other controls on dock forms inside tabs 
            PanelManager.PanelPadding.All = 0

            ' Replaces the resize-bar colour set earlier from ControlBackgroundDarkColour.
            PanelManager.BackColorResizeBar = SplitContainerColour
            PanelManager.BackColorSplitter = SplitContainerColour
            PanelManager.BackColorGradientSplitter = SplitContainerColour

        End If

        ' Panel and caption borders use the tab gradient colour, which after
        ' LoadColourThemeFromSettings usually equals TabColour.
        PanelManager.DefaultPanelSettings.BorderPanelColor = TabColourGradient
        PanelManager.DefaultPanelSettings.BorderCaptionColor = TabColourGradient

        'Set the appearance of any TabbedMDI forms, these are the forms which go across the top of the app window using a colour as a separator.
        PanelManager.TabbedMdiSettings.UseThemes = Janus.Windows.UI.InheritableBoolean.False
        ' MDI tabs use a fixed Office2003 style instead of PanelVisualStyle, but share
        ' DockingStyleMode.
        PanelManager.TabbedMdiSettings.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003


        PanelManager.TabbedMdiSettings.DockingStyleMode = DockingStyleMode

        PanelManager.TabbedMdiSettings.ShowCloseButtonOnSelectedTab = True
        PanelManager.TabbedMdiSettings.ShowCloseButton = True
        PanelManager.TabbedMdiSettings.AllowDrag = True
        PanelManager.TabbedMdiSettings.BorderColor = ControlBackgroundDarkDarkColour
        SetDefaultUiStateStyles(PanelManager.TabbedMdiSettings.TabStateStyles)

        With PanelManager.TabbedMdiSettings.TabStripFormatStyle
            .BackColor = ControlBackgroundColour
            .BackColorGradient = ControlBackgroundColour
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

    End Sub


    ''' <summary>
    ''' Styles a control tree with library defaults for every field colour; the Empty arguments are
    ''' replaced by defaults inside the full overload.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearance(ctl As Control)
        SetStandardFormAppearance(ctl, Color.Empty, Color.Empty, Color.Empty, Color.Empty)
    End Sub

    ''' <summary>
    ''' Judged from the saved theme name, not from the current colours: True for "Default" or an
    ''' empty name.
    ''' </summary>
    Public Shared ReadOnly Property IsUsingDefaultColours As Boolean
        Get
            If My.Settings.ColourTheme = "Default" OrElse Len(My.Settings.ColourTheme) = 0 Then
                IsUsingDefaultColours = True
            Else
                IsUsingDefaultColours = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Compares ARGB values, so it is True for any theme whose control background equals
    ''' SystemColors.Control, whatever its name. ToArgb is needed because Color equality also tells
    ''' a system colour apart from an unnamed colour with the same value.
    ''' </summary>
    Public Shared ReadOnly Property IsUsingWindowsClassicColours As Boolean
        Get
            Return ControlBackgroundColour.ToArgb = SystemColors.Control.ToArgb
        End Get
    End Property

    ''' <summary>
    ''' Styles a context menu and, through the UICommand overload, every command and nested command
    ''' beneath it; Nothing is ignored.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearance(Command As UIContextMenu)
        If Command IsNot Nothing Then
            Command.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
            Command.UseThemes = Janus.Windows.UI.InheritableBoolean.False
            SetMenuDefaultUiStateStyles(Command.PopupSettings.StateStyles)
            For Each ACommand As UICommand In Command.Commands
                SetStandardFormAppearance(ACommand)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Combo-box and text-box commands also have their embedded controls styled through the
    ''' matching overloads before the popup styles are set and child commands are visited.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearance(Command As UICommand)
        If Command IsNot Nothing Then
            Command.DropDownButtonStyle = Janus.Windows.UI.CommandBars.DropDownButtonStyle.SeparateClickArea

            If Command.CommandType = Janus.Windows.UI.CommandBars.CommandType.UIComboBox Then
                SetStandardFormAppearance(Command.GetUIComboBox)
            ElseIf Command.CommandType = Janus.Windows.UI.CommandBars.CommandType.TextBox Then
                SetStandardFormAppearance(Command.GetTextBox)
            End If

            SetMenuDefaultUiStateStyles(Command.PopupSettings.StateStyles)

            For Each ACommand As UICommand In Command.Commands
                SetStandardFormAppearance(ACommand)
            Next

        End If
    End Sub

    ''' <summary>
    ''' The normal state uses control colours; selected, hot and pressed all use the grid highlight
    ''' with its text colour, all opaque with horizontal gradients.
    ''' </summary>
    Private Shared Sub SetMenuDefaultUiStateStyles(StateStyles As UIStateStyles)
        With StateStyles.FormatStyle
            .BackColor = ControlBackgroundColour
            .ForeColor = ControlTextColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Horizontal
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

        With StateStyles.SelectedFormatStyle
            .BackColor = GridHighlightColour
            .ForeColor = GridHighlightTextColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Horizontal
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

        With StateStyles.HotFormatStyle
            .BackColor = GridHighlightColour
            .ForeColor = GridHighlightTextColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Horizontal
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

        With StateStyles.PressedFormatStyle
            .BackColor = GridHighlightColour
            .ForeColor = GridHighlightTextColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Horizontal
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With
    End Sub

    ''' <summary>
    ''' Design-time state is resolved once here and then passed down the recursion, so it is not
    ''' recomputed for every child control.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearance(ctl As Control, CustomEditableColourField As Color, CustomEditableColourFieldText As Color, CustomReadOnlyColourField As Color, CustomReadOnlyColourFieldText As Color)
        If ctl Is Nothing Then Exit Sub
        Dim IsDesignTime As Boolean = BrivaBexLibrary.GetIsDesignTime(ctl)
        SetStandardFormAppearance(ctl, CustomEditableColourField, CustomEditableColourFieldText, CustomReadOnlyColourField, CustomReadOnlyColourFieldText, IsDesignTime)
    End Sub


    ''' <summary>
    ''' Styles one control by type, recursing where its branch calls for it. Controls implementing
    ''' IBrivaBexStandardAppearanceLibraryCustomAppearance style themselves and nothing else runs
    ''' for them, children included. At design time only the timing check runs. The ElseIf chain
    ''' goes from specific to general, so only the first matching type is styled: CCCbaseForm before
    ''' Form, RichTextBox before TextBoxBase, UIPanelGroup before UIPanelBase, Panel before
    ''' ScrollableControl.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearance(ctl As Control, CustomEditableColourField As Color, CustomEditableColourFieldText As Color, CustomReadOnlyColourField As Color, CustomReadOnlyColourFieldText As Color, IsDesignTime As Boolean)
        If ctl Is Nothing Then Exit Sub

        Dim CustomAppearance = TryCast(ctl, IBrivaBexStandardAppearanceLibraryCustomAppearance)

        If CustomAppearance IsNot Nothing Then
            CustomAppearance.SetStandardAppearance()
            Exit Sub
        End If

        ' Calls taking longer than 10 ms are traced with the control name at the end of this
        ' method.
        Dim SW As Stopwatch = Stopwatch.StartNew()

        If IsDesignTime = False Then
            ' Only the first matching system-colour test applies: a control with a Control
            ' background and ControlText foreground gets just its background replaced here, and
            ' the type branch below may set the rest.
            If ctl.BackColor = SystemColors.Control Then
                ctl.BackColor = ControlBackgroundColour
            ElseIf ctl.BackColor = SystemColors.Window Then
                ctl.BackColor = WindowBackgroundColour
            ElseIf ctl.ForeColor = SystemColors.ControlText Then
                ctl.ForeColor = ControlTextColour
            ElseIf ctl.ForeColor = SystemColors.GrayText Then
                ctl.ForeColor = ReadOnlyColourFieldText
            End If

            ' Empty or Transparent custom colours fall back to the library defaults. The resolved
            ' values reach the branches below but not child recursion, which starts from Empty
            ' again.
            If CustomEditableColourField = Color.Empty OrElse CustomEditableColourField = Color.Transparent Then CustomEditableColourField = EditableColourField
            If CustomEditableColourFieldText = Color.Empty OrElse CustomEditableColourFieldText = Color.Transparent Then CustomEditableColourFieldText = EditableColourFieldText
            If CustomReadOnlyColourField = Color.Empty OrElse CustomReadOnlyColourField = Color.Transparent Then CustomReadOnlyColourField = ReadOnlyColourField
            If CustomReadOnlyColourFieldText = Color.Empty OrElse CustomReadOnlyColourFieldText = Color.Transparent Then CustomReadOnlyColourFieldText = ReadOnlyColourFieldText

            Dim ctlType As Type = ctl.GetType

            ' Forms take the scaled default font, which is the main form's font once a main form
            ' exists, then the control colours, and then their child controls are styled.
            If IsSameOrInheritedFrom(ctlType, GetType(CCCbaseForm)) Then

                ctl.Font = GetScaledDefaultFont()
                ctl.BackColor = ControlBackgroundColour
                ctl.ForeColor = ControlTextColour
                ctl.BackColor = ControlBackgroundColour

                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Form)) Then
                ctl.Font = GetScaledDefaultFont()
                ctl.BackColor = ControlBackgroundColour
                ctl.ForeColor = ControlTextColour
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf UseNewStyleForButtonHighlight AndAlso IsSameOrInheritedFrom(ctlType, GetType(FENSALIXCommandButton)) Then
                ' Flat appearance and no themes outside classic colours; classic colours get
                ' borderless themed buttons, unless the core-command block below replaces the
                ' appearance.
                Dim AButton As FENSALIXCommandButton = ctl

                If IsUsingWindowsClassicColours Then
                    AButton.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
                    AButton.UseThemes = True

                Else
                    AButton.Appearance = Janus.Windows.UI.Appearance.Flat
                    AButton.UseThemes = False
                End If
                ' Core commands take their colour from the button's GetCoreCommandColour and a
                ' Popup appearance that overrides the choice above. Hover blends toward the
                ' read-only field text with factor 0.3, and disabled text keeps the enabled fore
                ' colour. For a danger command the background is ARGB 220, 53, 69 with white text
                ' by default.
                If AButton.GetIsCoreCommand() Then
                    Dim CoreCommandColour = AButton.GetCoreCommandColour()

                    AButton.BackColor = CoreCommandColour
                    AButton.ForeColor = GridHighlightTextColour
                    AButton.FlatBorderColor = AButton.BackColor
                    AButton.Appearance = Janus.Windows.UI.Appearance.Popup
                    AButton.StateStyles.HotFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourFieldText, AButton.BackColor, 0.3)
                    AButton.StateStyles.DisabledFormatStyle.ForeColor = AButton.ForeColor
                    AButton.StateStyles.DisabledFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourField, AButton.BackColor, 1)

                Else    'FENSALIXCommandButton is not a core command

                    AButton.BackColor = ControlBackgroundColour
                    AButton.ForeColor = ControlTextColour
                    AButton.FlatBorderColor = ControlBackgroundLightColour
                    AButton.StateStyles.HotFormatStyle.BackColor = ControlBackgroundLightColour
                    AButton.StateStyles.DisabledFormatStyle.ForeColor = CCCHSLColour.BlendColours(ReadOnlyColourFieldText, ReadOnlyColourField, 2)
                    AButton.StateStyles.DisabledFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourField, ControlBackgroundColour, 1)

                End If

                ' Drop-down menus go through the UIContextMenu overload, which also styles all
                ' their commands.
                If AButton.DropDownContextMenu IsNot Nothing Then SetStandardFormAppearance(AButton.DropDownContextMenu)

                ' The normal state style copies the BackColor and ForeColor chosen above, so these
                ' lines must follow the branch.
                AButton.StateStyles.FormatStyle.ForeColor = AButton.ForeColor
                AButton.StateStyles.FormatStyle.BackColor = AButton.BackColor

                AButton.VisualStyle = UIVisualStyle

                AButton = Nothing
                AddFocusColourToControl(ctl)


            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIButton)) Then
                Dim AButton As UIButton = ctl

                ' Plain UIButtons count as core commands when their Tag's text is "IsCoreCommand",
                ' and they always use the primary colour.
                If ctl.Tag IsNot Nothing AndAlso ctl.Tag.ToString = "IsCoreCommand" Then

                    Dim CoreCommandColour As Color
                    CoreCommandColour = CoreCommandColourPrimary

                    AButton.BackColor = CoreCommandColour
                    AButton.ForeColor = GridHighlightTextColour
                    AButton.FlatBorderColor = AButton.BackColor
                    AButton.StateStyles.HotFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourFieldText, AButton.BackColor, 0.3)
                    AButton.StateStyles.DisabledFormatStyle.ForeColor = CCCHSLColour.BlendColours(ReadOnlyColourFieldText, AButton.ForeColor, 0.3)
                    AButton.StateStyles.DisabledFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourField, AButton.BackColor, 0.15)
                    ' Only bitmap images are recoloured: ChangeImageColour receives the highlight
                    ' blended with white and the highlight itself, and the returned image replaces
                    ' the button's image.
                    Dim bmp As Bitmap = TryCast(AButton.Image, Bitmap)
                    If bmp IsNot Nothing Then
                        'Recolour the image to match

                        Dim NewTransparentColour As Color = BlendColours(BrivaBexStandardAppearanceLibrary.GridHighlightColour, Color.White, 1)
                        Dim NewImage As Image = FENSALIXImageLibrary.ChangeImageColour(bmp, NewTransparentColour, True, BrivaBexStandardAppearanceLibrary.GridHighlightColour)
                        AButton.Image = NewImage

                    End If

                Else
                    AButton.BackColor = ControlBackgroundColour
                    AButton.ForeColor = ControlTextColour
                    AButton.FlatBorderColor = ControlBackgroundLightColour
                    AButton.StateStyles.HotFormatStyle.BackColor = ControlBackgroundLightColour
                    AButton.StateStyles.DisabledFormatStyle.ForeColor = CCCHSLColour.BlendColours(ReadOnlyColourFieldText, ReadOnlyColourField, 2)
                    AButton.StateStyles.DisabledFormatStyle.BackColor = CCCHSLColour.BlendColours(ReadOnlyColourField, ControlBackgroundColour, 1)
                End If

                If AButton.DropDownContextMenu IsNot Nothing Then SetStandardFormAppearance(AButton.DropDownContextMenu)

                ' Selected and pressed states reuse the normal colours, so only the hover
                ' background set in the branch above differs between states.
                AButton.StateStyles.FormatStyle.ForeColor = AButton.ForeColor
                AButton.StateStyles.FormatStyle.BackColor = AButton.BackColor
                AButton.StateStyles.SelectedFormatStyle.ForeColor = AButton.ForeColor
                AButton.StateStyles.SelectedFormatStyle.BackColor = AButton.BackColor
                AButton.StateStyles.HotFormatStyle.ForeColor = AButton.ForeColor
                AButton.StateStyles.PressedFormatStyle.ForeColor = AButton.ForeColor
                AButton.StateStyles.PressedFormatStyle.BackColor = AButton.BackColor


                AButton.VisualStyle = UIVisualStyle

                ' Classic colours give borderless themed buttons; otherwise flat unthemed buttons.
                ' This runs after the state styles here, unlike the FENSALIXCommandButton branch.
                If IsUsingWindowsClassicColours Then
                    AButton.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
                    AButton.UseThemes = True
                Else
                    AButton.Appearance = Janus.Windows.UI.Appearance.Flat
                    AButton.UseThemes = False
                End If
                AButton = Nothing

                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.GridEX.GridEX)) Then

                Dim AGrid As Janus.Windows.GridEX.GridEX = ctl

                AGrid.VisualStyle = GridVisualStyle
                ' The full grid styling runs only when row headers are on at grid or root-table
                ' level, or the control is a subclass of GridEX; a plain GridEX without row
                ' headers changes only its visual style.
                If AGrid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True OrElse (AGrid.RootTable IsNot Nothing AndAlso AGrid.RootTable.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True) OrElse ctl.GetType IsNot GetType(Janus.Windows.GridEX.GridEX) Then SetStandardGridProperties(ctl)

                AGrid = Nothing

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.CalendarCombo.CalendarCombo)) Then
                Dim Cal As Janus.Windows.CalendarCombo.CalendarCombo = ctl
                ' Classic colours theme the border, buttons, links, popup and text box; otherwise
                ' no area is themed and a single fixed border is drawn.
                If IsUsingWindowsClassicColours Then
                    Cal.ThemedAreas = Janus.Windows.CalendarCombo.ThemedArea.Border Or Janus.Windows.CalendarCombo.ThemedArea.Buttons Or Janus.Windows.CalendarCombo.ThemedArea.Links Or Janus.Windows.CalendarCombo.ThemedArea.Popup Or Janus.Windows.CalendarCombo.ThemedArea.TextBox
                    Cal.BorderStyle = Janus.Windows.CalendarCombo.BorderStyle.Flat
                    Cal.ButtonsStyle.ButtonAppearance = Janus.Windows.CalendarCombo.ButtonAppearance.Classic
                Else
                    Cal.ThemedAreas = Janus.Windows.CalendarCombo.ThemedArea.None
                    Cal.BorderStyle = Janus.Windows.CalendarCombo.BorderStyle.FixedSingle
                End If

                Cal.FlatBorderColor = ControlBorderColour
                With Cal.ButtonsStyle
                    ' Assigned after the colour-mode branch, so every calendar ends with this
                    ' button appearance.
                    .ButtonAppearance = Janus.Windows.CalendarCombo.ButtonAppearance.VistaRectangle

                    .ControlColor = ControlBackgroundColour

                    .ControlTextColor = ControlTextColour


                    .HoverBaseColor = ControlBackgroundLightColour
                    .HoverBlendColor = .HoverBaseColor

                End With

                Cal.DropDownCalendar.HeaderFormatStyle.Calendar.HeaderAppearance = Janus.Windows.CalendarCombo.ButtonAppearance.Standard

                With Cal.DropDownCalendar
                    .BackColor = ControlBackgroundLightColour
                    .ForeColor = ControlTextColour

                    .HeaderFormatStyle.ForeColor = ControlTextColour
                    .HeaderFormatStyle.BackColor = ControlBackgroundColour

                End With

                ' ReadOnly is read at styling time, so the colours reflect the state the control
                ' has when this runs.
                If Cal.ReadOnly Then
                    Cal.BackColor = CustomReadOnlyColourField
                    Cal.ForeColor = CustomReadOnlyColourFieldText

                Else
                    Cal.BackColor = CustomEditableColourField
                    Cal.ForeColor = CustomEditableColourFieldText

                End If

                ' Disabled colours always use the read-only pair, made opaque.
                Cal.DisabledBackColor = EnsureColourHasNoTransparency(CustomReadOnlyColourField)
                Cal.DisabledForeColor = EnsureColourHasNoTransparency(CustomReadOnlyColourFieldText)


                Cal = Nothing
                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UICheckBase)) Then
                Dim AButton As UICheckBase = ctl

                ' Radio buttons drawn as push buttons are unthemed; every other check control uses
                ' themes.
                If TypeOf AButton Is UIRadioButton AndAlso CType(AButton, UIRadioButton).Appearance = System.Windows.Forms.Appearance.Button Then
                    AButton.UseThemes = False
                Else
                    AButton.UseThemes = True
                End If
                AButton.VisualStyle = UIVisualStyle
                AButton.BackColor = ControlBackgroundColour
                AButton.ForeColor = CustomEditableColourFieldText

                AButton = Nothing
                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo)) Then
                Dim AGrid As Janus.Windows.GridEX.EditControls.MultiColumnCombo = ctl

                ' Edit colours are applied first; the drop-down list is then sized to its columns
                ' and styled as a grid, then has the striping that SetStandardGridProperties turns
                ' on switched off again.
                SetEditBaseProperties(AGrid, CustomReadOnlyColourField, CustomReadOnlyColourFieldText, CustomEditableColourField, CustomEditableColourFieldText)
                With AGrid
                    .DropDownList.AllowColumnDrag = True
                    FENSALIXJanusGridExLibrary.ExpandDropDownColumnsToFit(AGrid)
                    SetStandardGridProperties(.DropDownList)
                    .DropDownList.AlternatingColors = False

                End With
                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIComboBase)) Then
                Dim Combo As UIComboBase = ctl

                ' Combos use a fixed Office2003 style instead of UIVisualStyle, and the same
                ' border colour whether read-only or editable.
                Combo.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
                If Combo.ReadOnly Then
                    Combo.BackColor = CustomReadOnlyColourField
                    Combo.ForeColor = CustomReadOnlyColourFieldText
                    Combo.FlatBorderColor = ControlBorderColour
                Else
                    Combo.BackColor = CustomEditableColourField
                    Combo.ForeColor = CustomEditableColourFieldText
                    Combo.FlatBorderColor = ControlBorderColour
                End If

                If IsUsingWindowsClassicColours Then
                    Combo.UseThemes = True
                    Combo.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
                Else
                    Combo.UseThemes = False
                    Combo.BorderStyle = Janus.Windows.UI.BorderStyle.FixedSingle
                End If
                SetStandardControlStyleProperties(Combo.ControlAppearance)

                SetDefaultUiStateStyles(Combo.StateStyles)

                Combo = Nothing
                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.GridEX.EditControls.EditBase)) Then
                Dim AGrid As Janus.Windows.GridEX.EditControls.EditBase = ctl

                SetEditBaseProperties(AGrid, CustomReadOnlyColourField, CustomReadOnlyColourFieldText, CustomEditableColourField, CustomEditableColourFieldText)

                AddFocusColourToControl(ctl)

                ' FENSALIXMultiSelectField replaces the colours SetEditBaseProperties chose from
                ' ReadOnly, using its IsReallyReadOnly flag instead.
                If TypeOf AGrid Is FENSALIXMultiSelectField Then

                    With CType(AGrid, FENSALIXMultiSelectField)
                        If .IsReallyReadOnly Then

                            .BackColor = CustomReadOnlyColourField
                            .ForeColor = CustomReadOnlyColourFieldText
                            .FlatBorderColor = ControlBorderColour
                        Else
                            .BackColor = CustomEditableColourField
                            .ForeColor = CustomEditableColourFieldText
                            .FlatBorderColor = ControlBorderColour
                        End If

                    End With

                End If

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIPanelGroup)) Then
                ' Each panel's children are styled first, then the group's tab styles, then the
                ' group's own child controls.
                Dim Panel As UIPanelGroup = ctl

                For Each APanel As UIPanelBase In CType(ctl, Janus.Windows.UI.Dock.UIPanelGroup).Panels
                    SetStandardFormAppearanceOnChildControls(APanel, IsDesignTime)
                Next

                SetDefaultUiStateStyles(Panel.TabStateStyles)
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIPanelBase)) Then          'Set tab styles for forms set up as floating panels
                SetDefaultUiStateStyles(CType(ctl, Janus.Windows.UI.Dock.UIPanelBase).TabStateStyles)
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.UI.Tab.UITab)) Then
                ' SetStandardTabProperties sets VisualStyle only when tabs are shown; the
                ' assignment below applies TabVisualStyle in every case.
                SetStandardTabProperties(ctl)

                Dim Tab As Janus.Windows.UI.Tab.UITab = ctl
                Tab.VisualStyle = TabVisualStyle

                ' Tab pages go through the full entry point, so each one reaches the UITabPage
                ' branch, which styles its children.
                For Each ctlChild As Janus.Windows.UI.Tab.UITabPage In Tab.TabPages
                    SetStandardFormAppearance(ctlChild)
                Next

                Tab = Nothing

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.UI.Tab.UITabPage)) Then
                Dim Tab As Janus.Windows.UI.Tab.UITabPage = ctl
                Tab.PanelFormatStyle.BackColor = ControlBackgroundColour
                ' Classic colours paint the page flat; otherwise a horizontal gradient is used.
                If IsUsingWindowsClassicColours Then
                    Tab.PanelFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.None
                Else
                    Tab.PanelFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Horizontal
                End If

                SetStandardFormAppearanceOnChildControls(Tab, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(SplitContainer)) Then
                Dim Split As SplitContainer = ctl
                ' A SplitContainer's own background shows in the splitter bar, so it takes
                ' SplitContainerColour, and the bar width is fixed at 4 pixels.
                Split.BackColor = SplitContainerColour

                Split.SplitterWidth = 4

                ' A panel keeps its own colour unless it is Transparent or equals the splitter
                ' colour just set; then it takes the control background so the panel does not
                ' blend into the splitter.
                If Split.Panel1 IsNot Nothing AndAlso GetIsSameColourAsParentControl(Split.Panel1.BackColor, Split.BackColor) Then
                    Split.Panel1.BackColor = ControlBackgroundColour
                End If

                If Split.Panel2 IsNot Nothing AndAlso GetIsSameColourAsParentControl(Split.Panel2.BackColor, Split.BackColor) Then
                    Split.Panel2.BackColor = ControlBackgroundColour
                End If

                Split = Nothing
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Panel)) Then
                ctl.BackColor = ControlBackgroundColour
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)


            ElseIf IsSameOrInheritedFrom(ctlType, GetType(GroupBox)) Then
                ' Children are styled before the group's own colours; GroupBox text uses the
                ' editable field text colour rather than ControlTextColour.
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)
                Dim Group As GroupBox = ctl
                Group.BackColor = ControlBackgroundColour
                Group.ForeColor = CustomEditableColourFieldText

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIGroupBox)) Then

                ' Janus group boxes get the dark control colour as border and are themed only
                ' under classic colours.
                Dim Group As UIGroupBox = ctl
                Group.BorderColor = ControlBackgroundDarkColour
                Group.BackColor = ControlBackgroundColour
                Group.ForeColor = CustomEditableColourFieldText
                If IsUsingWindowsClassicColours Then
                    Group.UseThemes = True
                Else
                    Group.UseThemes = False
                End If

                SetStandardFormatStyle(Group.FormatStyle)
                Group = Nothing
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(ButtonBase)) Then
                ' Standard WinForms buttons: outside classic colours they are flat with explicit
                ' border and hover colours; classic colours keep the system look through
                ' UseVisualStyleBackColor.
                Dim Button As ButtonBase = ctl
                Button.ForeColor = ControlTextColour

                Button.BackColor = ControlBackgroundColour


                Button.FlatAppearance.BorderColor = ControlBackgroundLightColour
                Button.FlatAppearance.MouseOverBackColor = ControlBackgroundLightColour


                If IsUsingWindowsClassicColours Then
                    Button.FlatStyle = FlatStyle.Standard
                    Button.UseVisualStyleBackColor = True

                Else
                    Button.FlatStyle = FlatStyle.Flat
                    Button.UseVisualStyleBackColor = False


                End If

                Button = Nothing

                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(ToolStrip)) Then
                ' Both toolbars and menu strips are done within a toolstrip
                Dim ts As ToolStrip = ctl

                ' The strip background blends the control background with its light variant using
                ' factor 10. Each top-level item is styled and then given the strip background,
                ' replacing the ControlBackgroundColour SetToolStipItemStyle set; items inside
                ' drop-downs keep ControlBackgroundColour.
                ts.BackColor = BlendColours(ControlBackgroundColour, ControlBackgroundLightColour, 10)

                ts.ForeColor = ControlTextColour
                For Each item As ToolStripItem In ts.Items
                    SetToolStipItemStyle(item)
                    item.BackColor = ts.BackColor
                Next

                ts.RenderMode = ToolStripRenderMode.ManagerRenderMode
                ' A new renderer and colour table are created on each call; the table reads the
                ' shared colours whenever they are requested.
                ts.Renderer = New ToolStripProfessionalRenderer(New FENSALIXToolstripColourTable)
                ts.Padding = New Padding(2, 1, 2, 1)
                ts.Margin = New Padding(3, 5, 3, 5)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(RichTextBox)) Then
                Dim TextBox As TextBoxBase = ctl
                ' Read-only rich text boxes get the read-only pair and editable ones the editable
                ' pair, judged at styling time.
                If TextBox.ReadOnly Then
                    TextBox.BackColor = CustomReadOnlyColourField
                    TextBox.ForeColor = CustomReadOnlyColourFieldText
                Else
                    TextBox.BackColor = CustomEditableColourField
                    TextBox.ForeColor = CustomEditableColourFieldText
                End If
                If IsUsingWindowsClassicColours Then
                    TextBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

                Else
                    TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                End If

                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(TextBoxBase)) Then
                Dim TextBox As TextBoxBase = ctl
                If TextBox.ReadOnly Then
                    TextBox.BackColor = CustomReadOnlyColourField
                    TextBox.ForeColor = CustomReadOnlyColourFieldText
                Else
                    TextBox.BackColor = CustomEditableColourField
                    TextBox.ForeColor = CustomEditableColourFieldText
                End If

                If IsUsingWindowsClassicColours Then
                    TextBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

                Else
                    TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                End If

                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UIRebar)) Then
                Dim Rebar As UIRebar = ctl

                If IsUsingWindowsClassicColours Then
                    Rebar.UseThemes = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Rebar.UseThemes = Janus.Windows.UI.InheritableBoolean.False
                End If

                Rebar.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007

                Rebar.FormatStyle.BackColor = ControlBackgroundColour
                Rebar.FormatStyle.ForeColor = ControlTextColour

                ' Each command bar re-enters the full entry point and reaches the UICommandBar
                ' branch, which styles its commands.
                For Each commandBar As UICommandBar In Rebar.CommandBars
                    SetStandardFormAppearance(commandBar)


                Next

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(UICommandBar)) Then
                Dim commandBar As UICommandBar = ctl

                commandBar.ForeColor = ControlTextColour

                commandBar.FormatStyle.BackColor = ControlBackgroundColour
                commandBar.FormatStyle.ForeColor = ControlTextColour

                commandBar.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
                commandBar.UseThemes = Janus.Windows.UI.InheritableBoolean.True

                SetDefaultUiStateStyles(commandBar.CommandsStateStyles)

                For Each uiCommand As UICommand In commandBar.Commands
                    SetStandardFormAppearance(uiCommand)
                Next


            ElseIf IsSameOrInheritedFrom(ctlType, GetType(Janus.Windows.Schedule.Schedule)) Then

                Dim Sched As Janus.Windows.Schedule.Schedule = ctl

                ' Schedules are fully themed under classic colours; otherwise every area is drawn
                ' with the explicit colours below.
                If IsUsingWindowsClassicColours Then
                    Sched.ThemedAreas = Janus.Windows.Schedule.ThemedArea.All

                Else
                    Sched.ThemedAreas = Janus.Windows.Schedule.ThemedArea.None
                End If


                Sched.BackColor = ControlBackgroundColour
                Sched.ForeColor = ControlTextColour

                'Gridline colours
                Sched.GridLineColor = ControlBackgroundDarkDarkColour

                Sched.BorderStyle = Janus.Windows.Schedule.BorderStyle.FixedSingle

                Sched.HeaderAppearance = Janus.Windows.Schedule.Appearance.Standard
                Sched.HeadersFormatStyle.BackColor = ControlBackgroundColour
                Sched.HeadersFormatStyle.ForeColor = ControlTextColour
                Sched.TimeNavigatorFormatStyle.BackColor = ControlBackgroundColour
                Sched.TimeNavigatorFormatStyle.ForeColor = ControlTextColour
                Sched.MonthDaysFormatStyle.BackColor = ControlBackgroundColour
                Sched.MonthDaysFormatStyle.ForeColor = ControlTextColour

                Sched.SelectedFormatStyle.BackColor = TabHighlightColour
                Sched.SelectedInactiveFormatStyle.BackColor = TabHighlightColour

                Sched.ScrollBarStyle.ButtonAppearance = Janus.Windows.Schedule.Appearance.Standard

                Sched.ScrollBarStyle.ControlColor = ControlBackgroundColour

                Sched.ScrollBarStyle.HoverBlendColor = ControlBackgroundLightColour
                Sched.ScrollBarStyle.ScrollBarColor = ControlBackgroundDarkColour
                Sched.ScrollBarStyle.HoverBaseColor = ControlBackgroundLightColour

                Sched.AppointmentsFormatStyle.BackColor = WindowBackgroundColour
                Sched.AppointmentsFormatStyle.ForeColor = WindowTextColour

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(ListBox)) Then

                ' List boxes only get a border style and focus hooks; their colours are left as
                ' they were set.
                Dim AList As ListBox = ctl
                If IsUsingWindowsClassicColours Then
                    AList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                Else
                    AList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

                End If
                AddFocusColourToControl(ctl)

            ElseIf IsSameOrInheritedFrom(ctlType, GetType(ScrollableControl)) Then
                ' Catch-all for other scrollable containers, such as UserControl, reached only
                ' when no earlier type matched.
                ctl.BackColor = ControlBackgroundColour
                SetStandardFormAppearanceOnChildControls(ctl, IsDesignTime)

            End If

        End If

        ' The trace uses the stopwatch started before any styling, so it includes the time spent
        ' on child controls.
        If SW.ElapsedMilliseconds > 10 Then
            FENSALIXTrace.TraceMessage("Completed SetStandardFormAppearance for ctl '{0}'", SW, ctl.Name)
        End If
    End Sub

    ''' <summary>
    ''' Removing each handler before adding it keeps at most one subscription per control, so
    ''' styling a control again does not draw its border twice.
    ''' </summary>
    Private Shared Sub AddFocusColourToControl(ctl As Control)
        If DisplayFocusColourOnControls Then
            RemoveHandler ctl.GotFocus, AddressOf ControlGotFocus
            AddHandler ctl.GotFocus, AddressOf ControlGotFocus
            RemoveHandler ctl.LostFocus, AddressOf ControlLostFocus
            AddHandler ctl.LostFocus, AddressOf ControlLostFocus
        End If

    End Sub

    ''' <summary>
    ''' Draws a solid border in GridHighlightColour on the parent, one pen width outside the
    ''' control. Example: a 100 by 30 control at (10, 20) with pen width 1 gets a border rectangle
    ''' at (9, 19) sized 102 by 32. Drawing through CreateGraphics is not retained, so the next
    ''' repaint of the parent removes it.
    ''' </summary>
    Private Shared Sub ControlGotFocus(sender As Object, e As EventArgs)
        Dim ctl As Control = TryCast(sender, Control)

        If ctl Is Nothing OrElse ctl.Parent Is Nothing Then Exit Sub

        Dim FocusColour As Color = BrivaBexStandardAppearanceLibrary.GridHighlightColour
        Dim IG As Graphics = ctl.Parent.CreateGraphics
        Dim ARectangle = New Rectangle(ctl.Location.X - HighlightPenWidth, ctl.Location.Y - HighlightPenWidth, _
                                        ctl.Width + HighlightPenWidth * 2, ctl.Height + HighlightPenWidth * 2)

        ControlPaint.DrawBorder(IG, ARectangle, FocusColour, HighlightPenWidth, ButtonBorderStyle.Solid _
                        , FocusColour, HighlightPenWidth, ButtonBorderStyle.Solid _
                        , FocusColour, HighlightPenWidth, ButtonBorderStyle.Solid _
                        , FocusColour, HighlightPenWidth, ButtonBorderStyle.Solid)
        IG.Dispose()
    End Sub

    ''' <summary>
    ''' Paints over the border with the parent's BackColor and then refreshes the parent, whose
    ''' repaint restores the area around the control.
    ''' </summary>
    Private Shared Sub ControlLostFocus(sender As Object, e As EventArgs)
        Dim ctl As Control = TryCast(sender, Control)

        If ctl Is Nothing OrElse ctl.Parent Is Nothing Then Exit Sub

        Dim IG As Graphics = ctl.Parent.CreateGraphics
        Dim ARectangle = New Rectangle(ctl.Location.X - HighlightPenWidth, ctl.Location.Y - HighlightPenWidth + HighlightPenWidth, _
                                        ctl.Width, ctl.Height + HighlightPenWidth)
        Using ErasePen As New Pen(ctl.Parent.BackColor, HighlightPenWidth)
            IG.DrawRectangle(ErasePen, ARectangle)
        End Using
        IG.Dispose()

        ctl.Parent.Refresh()


    End Sub

    ''' <summary>
    ''' Back and fore colours are chosen from ReadOnly at call time; background and disabled colours
    ''' are made opaque. Classic colours theme the buttons and list with a flat border; otherwise
    ''' nothing is themed and a single fixed border is drawn.
    ''' </summary>
    Public Shared Sub SetEditBaseProperties(ctl As Janus.Windows.GridEX.EditControls.EditBase, CustomReadOnlyColourField As Color, CustomReadOnlyColourFieldText As Color, CustomEditableColourField As Color, CustomEditableColourFieldText As Color)
        With ctl

            .VisualStyle = UIGridVisualStyle

            If .ReadOnly Then
                .BackColor = EnsureColourHasNoTransparency(CustomReadOnlyColourField)
                .FlatBorderColor = ControlBorderColour
            Else
                .BackColor = EnsureColourHasNoTransparency(CustomEditableColourField)
                .FlatBorderColor = ControlBorderColour
            End If

            Dim FENSALIXBox = TryCast(ctl, FENSALIXEditBox)

            ' A FENSALIXEditBox currently showing watermark text keeps its ForeColor, so the
            ' watermark look is not overwritten.
            If FENSALIXBox Is Nothing OrElse FENSALIXBox.IsUsingWatermarkText = False Then

                If .ReadOnly Then
                    .ForeColor = CustomReadOnlyColourFieldText
                Else
                    .ForeColor = CustomEditableColourFieldText
                End If

            End If

            If IsUsingWindowsClassicColours Then
                .ControlThemedAreas = Janus.Windows.GridEX.ControlThemedAreas.ButtonsChevronUp Or Janus.Windows.GridEX.ControlThemedAreas.ButtonsChevronDown Or Janus.Windows.GridEX.ControlThemedAreas.ButtonsRegularDown Or Janus.Windows.GridEX.ControlThemedAreas.ListBox
                .BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
            Else
                ' Zero clears every themed-area flag.
                .ControlThemedAreas = 0
                .BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
            End If

            SetStandardControlStyleProperties(.ControlStyle)
            .DisabledBackColor = EnsureColourHasNoTransparency(CustomReadOnlyColourField)
            .DisabledForeColor = EnsureColourHasNoTransparency(CustomReadOnlyColourFieldText)


        End With
    End Sub

    ''' <summary>
    ''' Recurses into menu drop-downs so nested items get the same colours; text boxes also get the
    ''' editable background, a single border and centred text.
    ''' </summary>
    Public Shared Sub SetToolStipItemStyle(Item As ToolStripItem)
        Item.BackColor = ControlBackgroundColour
        Item.ForeColor = ControlTextColour

        Dim MenuItem As ToolStripMenuItem = TryCast(Item, ToolStripMenuItem)
        If MenuItem IsNot Nothing Then

            MenuItem.DropDown.BackColor = ControlBackgroundColour
            MenuItem.DropDown.ForeColor = ControlTextColour

            For Each SubItem As ToolStripItem In MenuItem.DropDownItems
                SetToolStipItemStyle(SubItem)
            Next
        End If

        Dim TextItem As ToolStripTextBox = TryCast(Item, ToolStripTextBox)
        If TextItem IsNot Nothing Then
            TextItem.BackColor = EditableColourField
            TextItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            TextItem.TextAlign = ContentAlignment.MiddleCenter
        End If


        Item.Padding = New Padding(MenuLeftRightPadding, MenuTopBottomPadding, MenuLeftRightPadding, MenuTopBottomPadding)

    End Sub

    ''' <summary>
    ''' Transparent counts as the parent's colour. The test uses Color equality, so a named colour
    ''' and an unnamed one with the same ARGB do not count as equal.
    ''' </summary>
    Public Shared Function GetIsSameColourAsParentControl(ControlColour As Color, ParentControlColour As Color) As Boolean
        If ControlColour = Color.Transparent Then
            Return True
        ElseIf ControlColour = ParentControlColour Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Treats the call as run time, so every child is styled.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearanceOnChildControls(ctl As Control)
        SetStandardFormAppearanceOnChildControls(ctl, False)
    End Sub

    ''' <summary>
    ''' Each child starts again with Empty custom colours, so colours passed to a parent call do not
    ''' carry over to its children.
    ''' </summary>
    Public Shared Sub SetStandardFormAppearanceOnChildControls(ctl As Control, IsDesignTime As Boolean)
        For Each ctlChild As Control In ctl.Controls
            SetStandardFormAppearance(ctlChild, Color.Empty, Color.Empty, Color.Empty, Color.Empty, IsDesignTime)
        Next
    End Sub


    ''' <summary>
    ''' Button, hover and window colours for Janus UI edit controls; classic colours use the classic
    ''' button appearance.
    ''' </summary>
    Public Shared Sub SetStandardControlStyleProperties(ControlStyle As UIControlAppearance)

        With ControlStyle

            If IsUsingWindowsClassicColours Then
                .ButtonAppearance = Janus.Windows.EditControls.ButtonAppearance.Classic
            Else
                .ButtonAppearance = Janus.Windows.EditControls.ButtonAppearance.Standard
            End If

            .ControlColor = ControlBackgroundColour
            .ControlTextColor = ControlTextColour
            .HoverBaseColor = ControlBackgroundLightColour
            .HoverBlendColor = .HoverBaseColor
            .ScrollBarColor = ControlBackgroundColour
            .WindowColor = WindowBackgroundColour  'Background colour of the grid window where the text is displayed
            .WindowTextColor = WindowTextColour
        End With

    End Sub

    Public Shared Sub SetStandardControlStyleProperties(ControlStyle As Janus.Windows.GridEX.ControlStyle)

        With ControlStyle

            If IsUsingWindowsClassicColours Then

                .ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Classic
            Else
                .ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Standard
            End If

            .ControlColor = ControlBackgroundColour
            .ControlTextColor = ControlTextColour

            .HoverBaseColor = ControlBackgroundLightColour
            .HoverBlendColor = .HoverBaseColor
            ' Unlike the UI overload, the grid scroll bar blends the editable field colour with
            ' the control background using factor 2.
            .ScrollBarColor = BlendColours(EditableColourField, ControlBackgroundColour, 2)   'Scroll bar background colour 
            .WindowColor = WindowBackgroundColour  'Background colour of the grid window where the text is displayed
            .WindowTextColor = WindowTextColour

        End With

    End Sub


    Public Shared Sub SetStandardFormatStyle(FormatStyle As UIFormatStyle)
        FormatStyle.BackColor = ControlBackgroundColour
        FormatStyle.ForeColor = ControlTextColour
    End Sub

    ''' <summary>
    ''' Applies the full grid look: borders, background, selection, stripes, headers, column margins
    ''' and the btnDetails column. Each drop-down grid is styled the same way and then has its
    ''' striping turned off.
    ''' </summary>
    Public Shared Sub SetStandardGridProperties(ctl As Janus.Windows.GridEX.GridEX)
        With ctl

            If .BorderStyle <> Janus.Windows.GridEX.BorderStyle.FixedSingle Then .BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle

            'Set the background colour (appears when there are less rows than the size of the grid and/or all columns are not visible)
            .BackColor = BlendColours(ReadOnlyColourGridCell, EditableColourField, 2)

            If ctl.RootTable IsNot Nothing Then
                ' Set Row header width for all grids

                ctl.RootTable.RowHeaderWidth = GetScaledValue(18)

                ' AndAlso binds tighter than OrElse, so heights strictly between 15 and 25, or
                ' already -1, become -1. Example: 20 becomes -1, while 15 and 25 are kept.
                If ctl.RootTable.RowHeight > 15 AndAlso ctl.RootTable.RowHeight < 25 OrElse ctl.RootTable.RowHeight = -1 Then
                    ctl.RootTable.RowHeight = -1
                End If

                ' The details button column will already have been added to the grid but this will set it to a style and size that will be consistent across all grids. 

                If ctl.RootTable.Columns.Contains("btnDetails") Then
                    ' The details column is fixed-size and cannot be dragged, sorted or grouped;
                    ' its width 22 scales, e.g. to 28 at scale 1.25.
                    With ctl.RootTable.Columns("btnDetails")
                        .Width = GetScaledValue(22)
                        .ButtonText = "..."
                        .AllowDrag = False
                        .AllowSize = False
                        .AllowSort = False
                        .AllowGroup = False
                        .Caption = ""
                        .TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
                        .ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ThreeStateButton    'This prevents the button cell inheriting some style settings, such as backcolor, causing inconsistencies.
                        .CellStyle.BackColor = ReadOnlyColourGridCell
                        Try
                            ' The Arial font is disposed after GetScaledFont builds a new Font
                            ' from it, so the cell keeps only the scaled copy. If bold Arial
                            ' cannot be created, regular is tried; if that also fails the cell
                            ' font is left unchanged.
                            Using ArialFont As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
                                .CellStyle.Font = GetScaledFont(ArialFont)
                            End Using
                        Catch ex2 As Exception
                            Try
                                Using ArialFont As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
                                    .CellStyle.Font = GetScaledFont(ArialFont)
                                End Using
                            Catch ex1 As Exception

                                'Handles error that font does not exist on the current machine.

                            End Try
                        End Try

                    End With
                End If

            End If


            .Font = GetScaledDefaultFont()
            .HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive


            ' A grid whose selected back colour is Transparent keeps its own selection style.
            If .SelectedFormatStyle.BackColor <> Color.Transparent Then
                .SelectedFormatStyle.BackColor = TabHighlightColour
                If IsUsingWindowsClassicColours Then
                    .SelectedFormatStyle.BackColorGradient = CCCHSLColour.ModifyBrightness(CCCHSLColour.ModifySaturation(.SelectedFormatStyle.BackColor, 0.5), 1.1)
                    .SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
                Else
                    .SelectedFormatStyle.BackColorGradient = .SelectedFormatStyle.BackColor
                    .SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Horizontal
                End If

                .SelectedFormatStyle.ForeColor = GridHighlightTextColour
                ' Alpha comes from TabHighlightColour, so a translucent highlight keeps its
                ' transparency under UseAlpha.
                .SelectedFormatStyle.Alpha = TabHighlightColour.A
                .SelectedFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseAlpha


            End If

            'Set Selection colour for inactive windows for all grids
            If .SelectedInactiveFormatStyle.BackColor <> Color.Transparent Then

                ' The inactive colour is derived from the selected colour set just above
                ' (saturation 0.8, brightness 1.05), so this block must follow it; if that block
                ' was skipped, the grid's existing selected colour is used.
                .SelectedInactiveFormatStyle.BackColor = CCCHSLColour.ModifyBrightness(CCCHSLColour.ModifySaturation(.SelectedFormatStyle.BackColor, 0.8), 1.05)
                .SelectedInactiveFormatStyle.BackColorGradient = CCCHSLColour.ModifyBrightness(CCCHSLColour.ModifySaturation(.SelectedInactiveFormatStyle.BackColor, 0.5), 1.1)
                .SelectedInactiveFormatStyle.BackgroundGradientMode = .SelectedFormatStyle.BackgroundGradientMode


                .SelectedInactiveFormatStyle.ForeColor = GridHighlightTextColour
                .SelectedInactiveFormatStyle.Alpha = TabHighlightColour.A
                .SelectedInactiveFormatStyle.BackColorAlphaMode = Janus.Windows.GridEX.AlphaMode.UseAlpha


            End If

            'Set AlternatingColors (Striped appearance)
            .AlternatingColors = True
            ' Rows alternate between the read-only cell colour and its stripe, both with the
            ' read-only grid text colour.
            .RowFormatStyle.BackColor = ReadOnlyColourGridCell
            .RowFormatStyle.ForeColor = ReadOnlyColourGridCellText
            .AlternatingRowFormatStyle.BackColor = ReadOnlyColourGridCellAlternate
            .AlternatingRowFormatStyle.ForeColor = ReadOnlyColourGridCellText

            ' Set Focus Rectangles
            With .FocusCellFormatStyle
                .ForeColor = GridHighlightTextColour

                ' The focused cell blends the tab highlight toward the tab colour with factor 3.
                .BackColor = CCCHSLColour.BlendColours(TabHighlightColour, TabColour, 3)

            End With

            ' Set image list on grid
            If .ImageList Is Nothing Then
                ' A grid without images gets the shared image store's list with error image index
                ' 1.
                .ImageList = FENSALIXImageStore.ImageList
                .ErrorImageIndex = 1
            End If

            ' Set theme areas
            If .ThemedAreas <> GridDefaultThemedAreas Then .ThemedAreas = GridDefaultThemedAreas

            .HeaderFormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
            .GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
            .HasEditorsControlStyle = False
            .HeaderFormatStyle.BackColor = ControlBackgroundColour
            .HeaderFormatStyle.ForeColor = GridHeaderForeColour

            .VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003

            'Set theme for edit controls
            If .VisualStyleAreas.EditControlsStyle <> Janus.Windows.GridEX.VisualStyle.Office2003 Then .VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2003

            ' Classic colours use fixed border and grid-line values; otherwise both are blends of
            ' the theme colours.
            If IsUsingWindowsClassicColours Then
                .FlatBorderColor = Color.FromArgb(255, 51, 51, 51)
                .GridLineColor = Color.FromArgb(255, 220, 220, 220)
            Else
                .FlatBorderColor = BlendColours(ControlBackgroundColour, ControlBackgroundLightColour, 1)
                .GridLineColor = BlendColours(ReadOnlyColourGridCellAlternate, ControlBackgroundLightColour, 5)
            End If

            SetStandardControlStyleProperties(ctl.ControlStyle)

            ' The grid's ContextMenuStrip is passed to the Control overload, which exits at once
            ' for Nothing.
            SetStandardFormAppearance(ctl.ContextMenuStrip)
            .GroupRowFormatStyle.Appearance = .HeaderFormatStyle.Appearance

            .GroupRowFormatStyle.ForeColor = .HeaderFormatStyle.ForeColor
            .GroupRowFormatStyle.BackColor = .HeaderFormatStyle.BackColor

            ' The handler resets the edit box colours whenever the grid enters or leaves edit
            ' mode.
            AddHandler ctl.EditModeChanged, AddressOf GridEditModeChanged

            If .RootTable IsNot Nothing Then
                For Each col As GridEXColumn In .RootTable.Columns
                    'If a column is to be edited, set the column fore/back color, regardless of IsUsingWindowsClassicColours.
                    If (col.EditType <> Janus.Windows.GridEX.EditType.NoEdit AndAlso .RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True) OrElse (.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.Default AndAlso .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True) Then

                        ' A column counts as editable when its EditType allows edits and the root
                        ' table explicitly allows editing, or when the root table inherits and the
                        ' grid allows editing; such columns get the editable colours whatever the
                        ' colour mode.
                        col.CellStyle.BackColor = EditableColourField
                        col.CellStyle.ForeColor = EditableColourFieldText

                    End If

                    col.LineAlignment = Janus.Windows.GridEX.TextAlignment.Near

                    ' Every column gets near line alignment and the shared row padding as top and
                    ' bottom margin.
                    col.BottomMargin = UseNewStyleGridRowPadding
                    col.TopMargin = UseNewStyleGridRowPadding
                Next

            End If

            For Each DropDown As GridEXDropDown In .DropDowns
                ' Each drop-down is styled as a full GridEX, then has the striping that
                ' SetStandardGridProperties turned on switched off.
                Dim ADropDownGrid As Janus.Windows.GridEX.GridEX = DropDown
                SetStandardGridProperties(ADropDownGrid)
                ADropDownGrid.AlternatingColors = False
            Next

        End With

    End Sub

    ''' <summary>
    ''' The stored flags are returned only under classic colours; otherwise the getter returns None
    ''' whatever was assigned.
    ''' </summary>
    Public Shared Property GridDefaultThemedAreas As Janus.Windows.GridEX.ThemedArea
        Get
            If IsUsingWindowsClassicColours Then
                Return m_GridDefaultThemedAreas
            Else
                Return Janus.Windows.GridEX.ThemedArea.None
            End If
        End Get
        Set(value As Janus.Windows.GridEX.ThemedArea)
            m_GridDefaultThemedAreas = value
        End Set
    End Property

    ''' <summary>
    ''' Default themed areas for classic colours: headers, scroll bars, edit controls, tree glyphs,
    ''' border, check boxes, buttons, group-by box and filter bar.
    ''' </summary>
    Private Shared m_GridDefaultThemedAreas As Janus.Windows.GridEX.ThemedArea = Janus.Windows.GridEX.ThemedArea.Headers Or Janus.Windows.GridEX.ThemedArea.ScrollBars Or Janus.Windows.GridEX.ThemedArea.EditControls _
                    Or Janus.Windows.GridEX.ThemedArea.TreeGliphs Or Janus.Windows.GridEX.ThemedArea.ControlBorder Or Janus.Windows.GridEX.ThemedArea.CheckBoxes _
                    Or Janus.Windows.GridEX.ThemedArea.Buttons Or Janus.Windows.GridEX.ThemedArea.GroupByBox Or Janus.Windows.GridEX.ThemedArea.FilterBar


    ''' <summary>
    ''' Context menus are themed only under classic colours and always use UIVisualStyle with a fold
    ''' animation.
    ''' </summary>
    Public Shared Sub SetStandardMenuAppearance(Menu As UIContextMenu)

        If IsUsingWindowsClassicColours Then
            Menu.UseThemes = Janus.Windows.UI.InheritableBoolean.True
        Else
            Menu.UseThemes = Janus.Windows.UI.InheritableBoolean.False
        End If
        Menu.PopupSettings.SidebarFormatStyle.BackColor = ControlBackgroundLightColour
        Menu.Animation = Janus.Windows.UI.DropDownAnimation.Fold
        Menu.VisualStyle = UIVisualStyle

    End Sub

    ''' <summary>
    ''' When editing ends, the edit box gets control text on the window background; while editing,
    ''' both colours are set to Color.Empty.
    ''' </summary>
    Public Shared Sub GridEditModeChanged(sender As Object, e As EventArgs)
        Dim grid As Janus.Windows.GridEX.GridEX = TryCast(sender, Janus.Windows.GridEX.GridEX)

        If grid Is Nothing OrElse grid.EditTextBox Is Nothing Then Exit Sub

        If grid.EditMode = Janus.Windows.GridEX.EditMode.EditOff Then
            grid.EditTextBox.ForeColor = ControlTextColour
            grid.EditTextBox.BackColor = WindowBackgroundColour
        Else
            grid.EditTextBox.ForeColor = Color.Empty
            grid.EditTextBox.BackColor = Color.Empty
        End If
    End Sub

    ''' <summary>
    ''' The tab control itself becomes transparent. Tab styles are applied only when tabs are shown,
    ''' and each page is checked for an Anchor other than exactly Top plus Left.
    ''' </summary>
    Private Shared Sub SetStandardTabProperties(ctl As Janus.Windows.UI.Tab.UITab)
        ctl.BackColor = Color.Transparent


        ' Hidden tabs keep their own look; only the page checks below run for them.
        If ctl.ShowTabs Then     ' Do not change the appearance if tabs are hidden.
            ctl.UseThemes = False
            ' These settings only change the TAB .. the rest of the control does not show these backcolour settings.  
            ctl.VisualStyle = TabVisualStyle
            ctl.ShowFocusRectangle = False
            ctl.FlatBorderColor = ControlBackgroundDarkDarkColour

            SetDefaultUiStateStyles(ctl.TabsStateStyles)

        End If

        Dim APage As Control

        For Each APage In ctl.TabPages
            ' A page anchored any other way raises a developer warning but is not changed.
            If APage.Anchor <> (AnchorStyles.Top Or AnchorStyles.Left) Then
                FENSALIXCheck.DeveloperWarning("The anchor property has been set to something other than Top, Left for the tab page '" _
                                 & ctl.Name _
                                 & "', please set it back to Top, Left (You should only set Anchor for the tab control not the individual pages)." + vbCrLf _
                                 & "This can result in StackOverflow errors under certain conditions when resizing the form (E.g. When the user picks a different scale)")

            End If

        Next


    End Sub


    ''' <summary>
    ''' Fills all five states of a Janus style set. Normal and disabled draw TabColourGradient to
    ''' TabColour vertically with TabTextColour; hot, selected and pressed use the highlight pair
    ''' with TabHighlightTextColour. Normal, hot and disabled are bold; selected and pressed are
    ''' not.
    ''' </summary>
    Public Shared Sub SetDefaultUiStateStyles(styles As UIStateStyles)
        'This is "The thing the user clicks to change the tab."
        FENSALIXCheck.CheckNotNothing(styles, "styles")

        'Inactive means tabs at the top of other forms, not the one the user is currently working on.

        With styles.FormatStyle
            .FontBold = Janus.Windows.UI.TriState.True

            .BackColor = TabColourGradient
            .BackColorGradient = TabColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical

            .ForeColor = TabTextColour

            .Blend = 0
            .BlendGradient = 0
            .Font = GetScaledDefaultFont()
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

        With styles.HotFormatStyle      'Hot track style for HOVER
            .FontBold = Janus.Windows.UI.TriState.True

            .BackColor = TabHighlightColourGradient
            .BackColorGradient = TabHighlightColour

            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical

            .ForeColor = TabHighlightTextColour
            .Font = GetScaledDefaultFont()
            .Blend = 0
            .BlendGradient = 0
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent

        End With

        With styles.SelectedFormatStyle
            .FontBold = Janus.Windows.UI.TriState.False
            ' Tab is selected
            .BackColor = TabHighlightColourGradient
            .BackColorGradient = TabHighlightColour

            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
            .ForeColor = TabHighlightTextColour
            .Font = GetScaledDefaultFont()
            .Blend = 0
            .BlendGradient = 0
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent

        End With

        With styles.PressedFormatStyle
            .FontBold = Janus.Windows.UI.TriState.False

            .BackColor = TabHighlightColourGradient
            .BackColorGradient = TabHighlightColour

            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
            .ForeColor = TabHighlightTextColour 'Tab forecolor on click-down, which is subsequently the selected state.
            .Font = GetScaledDefaultFont()
            .Blend = 0
            .BlendGradient = 0
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

        With styles.DisabledFormatStyle
            .FontBold = Janus.Windows.UI.TriState.True
            .BackColor = TabColourGradient
            .BackColorGradient = TabColour
            .BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical

            .ForeColor = TabTextColour

            ' Disabled tabs differ from normal ones only by a blend of 0.2 on both gradient ends.
            .Blend = 0.2
            .BlendGradient = 0.2
            .Font = GetScaledDefaultFont()
            .BackColorAlphaMode = Janus.Windows.UI.AlphaMode.NonTransparent
        End With

    End Sub

    ''' <summary>
    ''' None turns off the scaling in EnsureControlSizeAndFontAreScaled and makes GetScale return 1.
    ''' </summary>
    Public Shared Property ScaleMode As ScaleMode = ScaleMode.None

    ''' <summary>
    ''' Factor used when ScaleMode is Custom, e.g. 1.25 enlarges sizes by a quarter.
    ''' </summary>
    Public Shared Property CustomScale As Single = 1
    Private Shared m_DefaultFont As Font = Nothing
    Private Shared m_CurrentDpi As Single?

    ''' <summary>
    ''' Forms must use AutoScaleMode None or a developer warning is raised. Size scaling is skipped
    ''' when the control or any ancestor is marked scaled, because Control.Scale also scales child
    ''' controls and a second pass would enlarge them twice. Fonts are tracked by a separate flag.
    ''' </summary>
    Public Shared Sub EnsureControlSizeAndFontAreScaled(ctl As Control)

        Dim ctlForm As Form = TryCast(ctl, Form)
        If ctlForm IsNot Nothing AndAlso ctlForm.AutoScaleMode <> AutoScaleMode.None Then FENSALIXCheck.DeveloperWarning("Form '" & ctlForm.Name & "' is set to an unsupported AutoScaleMode (Must be set to None)")
        If ScaleMode <> EvlaVan.TorbeRel.VallaDor.ScaleMode.None Then

            ' Only the control passed in is marked; its children count as scaled through
            ' HasControlOrParentBeenScaled.
            If HasControlOrParentBeenScaled(ctl) = False Then
                ctl.Scale(GetScaleFactor())
                ctl.SetHasControlBeenScaled(True)
            End If
            If ctl.GetHasControlFontBeenScaled = False Then
                SetFontSizes(ctl)
                ctl.SetHasControlFontBeenScaled(True)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Before a main form exists, a Tahoma 8.25 point font is scaled once and cached; afterwards
    ''' the main form's font is returned and the cache is bypassed. The same Font instance is handed
    ''' to many controls.
    ''' </summary>
    Public Shared Function GetScaledDefaultFont() As Font
        If BrivaBexLibrary.MainForm Is Nothing Then
            If m_DefaultFont Is Nothing Then
                m_DefaultFont = GetScaledFont(New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point))
            End If
            Return m_DefaultFont
        Else
            Return BrivaBexLibrary.MainForm.Font
        End If
    End Function

    ''' <summary>
    ''' Walks up the parent chain and returns True at the first control marked as scaled.
    ''' </summary>
    Public Shared Function HasControlOrParentBeenScaled(ctl As Control) As Boolean
        While (ctl IsNot Nothing)
            If ctl.GetHasControlBeenScaled Then Return True
            ctl = ctl.Parent
        End While
        Return False

    End Function

    ''' <summary>
    ''' A control whose Font is the same object as its parent's is skipped, since that font is
    ''' scaled with the parent. Regular Tahoma or Microsoft Sans Serif fonts become the shared
    ''' default font, UIButtons captioned "..." get the details font, and any other font is
    ''' rescaled. Children are always visited, even when this control was skipped.
    ''' </summary>
    Public Shared Sub SetFontSizes(ctl As Control)
        Dim OldFont As Font = ctl.Font
        Dim NewFont As Font = Nothing
        If ctl.Parent IsNot Nothing Then NewFont = ctl.Parent.Font
        ' Do not set it if it is the parent font as it will already be scaled by the parent
        ' Do not set if the font has already been scaled
        If OldFont IsNot NewFont AndAlso ctl.GetHasControlFontBeenScaled = False Then
            ' The "..." caption marks details buttons, which use Arial bold like the grid
            ' btnDetails column.
            If TypeOf (ctl) Is UIButton AndAlso CType(ctl, UIButton).Text = "..." Then
                ctl.Font = GetScaledFont(GetDetailsButtonFont())
            Else
                If ctl.Font.Style = FontStyle.Regular AndAlso (String.Equals(ctl.Font.Name, "Tahoma", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(ctl.Font.Name, "Microsoft Sans Serif", StringComparison.OrdinalIgnoreCase)) Then
                    ctl.Font = GetScaledDefaultFont()
                Else
                    ctl.Font = GetScaledFont(ctl.Font)
                End If

            End If
            ctl.SetHasControlFontBeenScaled(True)
        End If

        SetFontSizesOnChildControls(ctl)

    End Sub
    ''' <summary>
    ''' Tries bold Arial 8, then regular Arial 8, and falls back to the scaled default font if
    ''' neither can be created.
    ''' </summary>
    Public Shared Function GetDetailsButtonFont() As Font
        Try
            Return New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Catch ex2 As Exception
            Try
                Return New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
            Catch ex1 As Exception

                'Handles error that font does not exist on the current machine.

            End Try
        End Try
        Return GetScaledDefaultFont()
    End Function

    Public Shared Sub SetFontSizesOnChildControls(ctl As Control)
        For Each ctlChild As Control In ctl.Controls
            SetFontSizes(ctlChild)
        Next
    End Sub

    ''' <summary>
    ''' Read once from a Graphics over a new 1 by 1 bitmap and cached for the life of the process.
    ''' </summary>
    Public Shared Function GetLocalMachineDpi() As Single
        If m_CurrentDpi Is Nothing Then
            Dim Graphics As Graphics = Graphics.FromImage(New Bitmap(1, 1))
            m_CurrentDpi = Graphics.DpiX
            Graphics.Dispose()
        End If

        Return m_CurrentDpi.Value

    End Function

    ''' <summary>
    ''' DPI mode divides the machine DPI by 96, so 144 DPI gives 1.5; Custom returns CustomScale;
    ''' None, and any value not listed, gives 1.
    ''' </summary>
    Public Shared Function GetScale() As Single
        Dim scale As Single = 1

        Select Case ScaleMode
            Case EvlaVan.TorbeRel.VallaDor.ScaleMode.DPI
                scale = GetLocalMachineDpi() / 96
            Case EvlaVan.TorbeRel.VallaDor.ScaleMode.Custom
                scale = CustomScale
            Case EvlaVan.TorbeRel.VallaDor.ScaleMode.None
                scale = 1
        End Select

        Return scale

    End Function


    ''' <summary>
    ''' Divides out the DPI part, since point sizes already grow with DPI. Example: DPI mode at 144
    ''' DPI gives 1.5 / 1.5 = 1; Custom 1.25 at 96 DPI gives 1.25; Custom 1.25 at 120 DPI gives 1.
    ''' </summary>
    Public Shared Function GetScaleForFonts() As Single

        Return GetScale() / (GetLocalMachineDpi() / 96)

    End Function

    Public Shared Function GetScaleFactor() As SizeF
        Dim scale As Single = GetScale()

        Return New SizeF(scale, scale)
    End Function

    ''' <summary>
    ''' CInt rounds halves to the even integer: 18 at scale 1.25 is 22.5 and becomes 22, while 22 is
    ''' 27.5 and becomes 28.
    ''' </summary>
    Public Shared Function GetScaledValue(Value As Integer) As Integer
        Return CInt(Value * GetScale())
    End Function
    Public Shared Function GetScaledValue(Value As Single) As Single
        Return Value * GetScale()
    End Function
    Public Shared Function GetScaledValue(Value As Size) As System.Drawing.Size
        Return New Size(GetScaledValue(Value.Width), GetScaledValue(Value.Height))

    End Function
    Public Shared Function GetScaledValue(Value As Point) As System.Drawing.Point
        Return New System.Drawing.Point(GetScaledValue(Value.X), GetScaledValue(Value.Y))

    End Function
    ''' <summary>
    ''' With no required size the bitmap's own size is used. Example: 16 by 16 at scale 1.5 becomes
    ''' a new 24 by 24 bitmap; at scale 1 with an unchanged size the same instance is returned.
    ''' </summary>
    Public Shared Function GetScaledImage(Value As Bitmap, ImageRequiredSize As System.Drawing.Size?) As Bitmap

        Dim scale As Single = GetScale()

        If ImageRequiredSize Is Nothing Then ImageRequiredSize = Value.Size

        If scale <> 1 OrElse ImageRequiredSize <> Value.Size Then Value = New Bitmap(Value, New Size(CInt(ImageRequiredSize.Value.Width * scale), CInt(ImageRequiredSize.Value.Height * scale)))

        Return Value

    End Function

    ''' <summary>
    ''' Scales an image at its current size, so only the scale factor can change it.
    ''' </summary>
    Public Shared Function GetScaledImage(Value As Bitmap) As Bitmap

        Return GetScaledImage(Value, Value.Size)

    End Function

    ''' <summary>
    ''' Returns a new Font with the same family and style and the size multiplied by
    ''' GetScaleForFonts; this constructor always measures in points, so Value.Size is taken as a
    ''' point size.
    ''' </summary>
    Public Shared Function GetScaledFont(Value As Font) As Font
        Return New Font(Value.FontFamily, Value.Size * GetScaleForFonts, Value.Style)
    End Function


End Class
