''' <summary>
''' Supplies the list of selectable colour themes and the product-tinted defaults that some of them
''' are built from. A nullable base theme colour drives the product-specific parts. When it has a
''' value, GetThemes inserts two extra themes tinted with it. The tab, tab-highlight and
''' dark-highlight colours are derived from it on each read unless they are given explicit values.
''' GetThemes builds new theme objects on every call from the shared properties as they stand at
''' that moment, so set the defaults before calling it; themes already returned keep the colours
''' they were built with.
''' </summary>
Public Class FENSALIXColourThemeLibrary
    ''' <summary>
    ''' Base tint for the product themes. While it has no value, GetThemes leaves out both
    ''' product-named themes, and the derived colours below use the default Color value through
    ''' GetValueOrDefault.
    ''' </summary>
    Public Shared Property DefaultThemeColour As Nullable(Of Color)
    ''' <summary>
    ''' Backing store for the dark highlight override; Nothing means the property follows
    ''' DefaultThemeColour.
    ''' </summary>
    Private Shared m_DefaultDarkThemeColour As Nullable(Of Color)
    ''' <summary>
    ''' The setter takes a plain Color, so once a value is assigned it cannot be cleared back to
    ''' Nothing through this property, and the dark highlight stops following DefaultThemeColour
    ''' from then on.
    ''' </summary>
    Public Shared Property DefaultDarkThemeColour As Color
        Get
            If m_DefaultDarkThemeColour.HasValue Then
                Return m_DefaultDarkThemeColour.Value
            Else
                Return DefaultThemeColour.GetValueOrDefault
            End If
        End Get
        Set(value As Color)
            m_DefaultDarkThemeColour = value
        End Set
    End Property
    ''' <summary>
    ''' Used twice: as the control background of the product-named light theme, and as the second
    ''' input to both derived tab blends. Changing it therefore also moves DefaultTabColour and
    ''' DefaultTabHighlightColour unless those have explicit values.
    ''' </summary>
    Public Shared Property DefaultControlBackgroundColour As Color = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
    ''' <summary>
    ''' Nothing means DefaultTabColour is derived afresh on each read.
    ''' </summary>
    Private Shared m_DefaultTabColour As Nullable(Of Color)
    ''' <summary>
    ''' Recomputed on every read rather than cached, so it tracks later changes to
    ''' DefaultThemeColour and DefaultControlBackgroundColour until an explicit value is assigned.
    ''' As with the dark override, it cannot be returned to derived once set.
    ''' </summary>
    Public Shared Property DefaultTabColour As Color
        Get
            If Not m_DefaultTabColour.HasValue Then
                ' Blend weight 0.2. The highlight below blends the same two inputs with 1.5, so
                ' the two tab colours differ only in that weight.
                Return CCCHSLColour.BlendColours(DefaultThemeColour.GetValueOrDefault, DefaultControlBackgroundColour, 0.2)
            Else
                Return m_DefaultTabColour.Value
            End If
        End Get
        Set(value As Color)
            m_DefaultTabColour = value
        End Set
    End Property
    Private Shared m_DefaultTabHighlightColour As Nullable(Of Color)
    ''' <summary>
    ''' Same derive-unless-set pattern as DefaultTabColour, with its own backing field.
    ''' </summary>
    Public Shared Property DefaultTabHighlightColour As Color
        Get
            If Not m_DefaultTabHighlightColour.HasValue Then
                Return CCCHSLColour.BlendColours(DefaultThemeColour.GetValueOrDefault, DefaultControlBackgroundColour, 1.5)
            Else
                Return m_DefaultTabHighlightColour.Value
            End If
        End Get
        Set(value As Color)
            m_DefaultTabHighlightColour = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the themes in a fixed order: Default, Dark, Dark Cyan, Dark Cherry, the four pastels,
    ''' the two high-contrast themes and Windows Classic, eleven in all. When DefaultThemeColour has
    ''' a value, the two product-named themes are placed after Default and after Dark, giving
    ''' thirteen. Code that picks a theme by position sees every entry after Default shift when the
    ''' base colour is set. Matching by ThemeName does not depend on this.
    ''' </summary>
    Public Shared Function GetThemes() As FENSALIXColourTheme()
        Dim lstThemes As New List(Of FENSALIXColourTheme)

        ' Plain light theme built only from literal values, so the shared defaults have no effect
        ' on it.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Default",
            .ControlBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer)),
            .ControlTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer)),
            .ControlBackgroundLightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)),
            .WindowBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)),
            .WindowTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)),
            .WindowHighlightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(147, Byte), Integer)),
            .TabColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(241, Byte), Integer)),
            .TabTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)),
            .TabHighlightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(191, Byte), Integer))
        })
        ' Light theme tinted by the base colour. Its window highlight is the base colour itself,
        ' its tabs use the derived tab properties as read now, and its control background is
        ' DefaultControlBackgroundColour. The text, light-background and window colours match
        ' Default.
        If DefaultThemeColour.HasValue Then
            lstThemes.Add(New FENSALIXColourTheme With {
                .ThemeName = "Default " & FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName,
                .ControlBackgroundColour = DefaultControlBackgroundColour,
                .ControlTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer)),
                .ControlBackgroundLightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)),
                .WindowBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)),
                .WindowTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)),
                .WindowHighlightColour = DefaultThemeColour.Value,
                .TabColour = DefaultTabColour,
                .TabTextColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)),
                .TabHighlightColour = DefaultTabHighlightColour
            })
        End If
        ' Fixed dark theme. The product dark theme below repeats every value except the window
        ' highlight.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Dark",
            .ControlBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)),
            .ControlBackgroundLightColour = Global.System.Drawing.Color.Gray,
            .ControlTextColour = Global.System.Drawing.Color.White,
            .WindowBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer)),
            .WindowTextColour = Global.System.Drawing.Color.White,
            .WindowHighlightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(31, Byte), Integer)),
            .TabColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)),
            .TabHighlightColour = System.Drawing.Color.Gray,
            .TabTextColour = Global.System.Drawing.Color.White
        })
        ' Takes its window highlight from DefaultDarkThemeColour: the explicit dark override when
        ' one is set, otherwise the base theme colour. The condition tests only
        ' DefaultThemeColour, so setting only the dark override adds no theme.
        If DefaultThemeColour.HasValue Then
            lstThemes.Add(New FENSALIXColourTheme With {
                .ThemeName = "Dark " & FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName,
                .ControlBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)),
                .ControlBackgroundLightColour = Global.System.Drawing.Color.Gray,
                .ControlTextColour = Global.System.Drawing.Color.White,
                .WindowBackgroundColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer)),
                .WindowTextColour = Global.System.Drawing.Color.White,
                .WindowHighlightColour = DefaultDarkThemeColour,
                .TabColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)),
                .TabHighlightColour = Global.System.Drawing.Color.Gray,
                .TabTextColour = Global.System.Drawing.Color.White
            })
        End If
        ' Colours come from hex strings parsed by FENSALIXColourLibrary.FromHtml, except the
        ' window highlight, which is given as a packed ARGB integer.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Dark Cyan",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#353936"),
            .ControlTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#81787b"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#81787b"),
            .WindowTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .WindowHighlightColour = System.Drawing.Color.FromArgb(-16762814),
            .TabColour = FENSALIXColourLibrary.FromHtml("#007688"),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .TabHighlightColour = FENSALIXColourLibrary.FromHtml("#005d6c")
        })
        ' Shares its control and window background and text colours with Dark Cyan and differs
        ' only in window highlight and tab colours.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Dark Cherry",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#353936"),
            .ControlTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#81787b"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#81787b"),
            .WindowTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .WindowHighlightColour = System.Drawing.Color.FromArgb(-12058596),
            .TabColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(136, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer)),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#dfdfdf"),
            .TabHighlightColour = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(40, Byte), Integer))
        })
        ' The four pastel themes share one layout: black control and window text, with every other
        ' colour read from a hex string.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Pastel Blue",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#e9eef3"),
            .ControlTextColour = System.Drawing.Color.Black,
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#8a969f"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#d2dee9"),
            .WindowTextColour = System.Drawing.Color.Black,
            .WindowHighlightColour = FENSALIXColourLibrary.FromHtml("#a2abb3"),
            .TabColour = FENSALIXColourLibrary.FromHtml("#70808d"),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#e7eff8"),
            .TabHighlightColour = FENSALIXColourLibrary.FromHtml("#405b71")
        })
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Pastel Green",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#e9f3ec"),
            .ControlTextColour = System.Drawing.Color.Black,
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#8a9f8f"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#d2e9d8"),
            .WindowTextColour = System.Drawing.Color.Black,
            .WindowHighlightColour = FENSALIXColourLibrary.FromHtml("#a2b3a6"),
            .TabColour = FENSALIXColourLibrary.FromHtml("#708d77"),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#e7f8ec"),
            .TabHighlightColour = FENSALIXColourLibrary.FromHtml("#40714b")
        })
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Pastel Purple",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#efe9f3"),
            .ControlTextColour = System.Drawing.Color.Black,
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#968a9f"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#dfd2e9"),
            .WindowTextColour = System.Drawing.Color.Black,
            .WindowHighlightColour = FENSALIXColourLibrary.FromHtml("#aba2b3"),
            .TabColour = FENSALIXColourLibrary.FromHtml("#80708d"),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#f2e7f8"),
            .TabHighlightColour = FENSALIXColourLibrary.FromHtml("#5b4071")
        })
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Pastel Red",
            .ControlBackgroundColour = FENSALIXColourLibrary.FromHtml("#f3e8e8"),
            .ControlTextColour = System.Drawing.Color.Black,
            .ControlBackgroundLightColour = FENSALIXColourLibrary.FromHtml("#a0898c"),
            .WindowBackgroundColour = FENSALIXColourLibrary.FromHtml("#ead1d4"),
            .WindowTextColour = System.Drawing.Color.Black,
            .WindowHighlightColour = FENSALIXColourLibrary.FromHtml("#b4a0a3"),
            .TabColour = FENSALIXColourLibrary.FromHtml("#8e6e73"),
            .TabTextColour = FENSALIXColourLibrary.FromHtml("#f9e6e7"),
            .TabHighlightColour = FENSALIXColourLibrary.FromHtml("#733d45")
        })
        ' The high-contrast themes use named System.Drawing colours, and their tab colour is the
        ' same as their control and window backgrounds.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "High Contrast Black",
            .ControlBackgroundColour = System.Drawing.Color.Black,
            .ControlTextColour = System.Drawing.Color.White,
            .ControlBackgroundLightColour = System.Drawing.Color.DimGray,
            .WindowBackgroundColour = System.Drawing.Color.Black,
            .WindowTextColour = System.Drawing.Color.White,
            .WindowHighlightColour = System.Drawing.Color.Blue,
            .TabColour = System.Drawing.Color.Black,
            .TabTextColour = System.Drawing.Color.White,
            .TabHighlightColour = System.Drawing.Color.DimGray
        })
        ' Unlike the other high-contrast values, the window highlight here is a packed ARGB
        ' integer rather than a named colour.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "High Contrast White",
            .ControlBackgroundColour = System.Drawing.Color.White,
            .ControlTextColour = System.Drawing.Color.Black,
            .ControlBackgroundLightColour = System.Drawing.Color.Gainsboro,
            .WindowBackgroundColour = System.Drawing.Color.White,
            .WindowTextColour = System.Drawing.Color.Black,
            .WindowHighlightColour = System.Drawing.Color.FromArgb(-16744193),
            .TabColour = System.Drawing.Color.White,
            .TabTextColour = System.Drawing.Color.Black,
            .TabHighlightColour = System.Drawing.Color.Gainsboro
        })
        ' Reads SystemColors when GetThemes runs, so this theme follows the desktop colour
        ' settings in force at that moment. Each value passes through
        ' EnsureColourHasNoTransparency. Tabs use the inactive caption colours, and the active
        ' caption colour serves as the tab highlight.
        lstThemes.Add(New FENSALIXColourTheme With {
            .ThemeName = "Windows Classic",
            .ControlBackgroundColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.Control),
            .ControlTextColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.ControlText),
            .ControlBackgroundLightColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.ControlLight),
            .WindowBackgroundColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.Window),
            .WindowTextColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.WindowText),
            .WindowHighlightColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.Highlight),
            .TabColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.InactiveCaption),
            .TabTextColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.InactiveCaptionText),
            .TabHighlightColour = FENSALIXColourLibrary.EnsureColourHasNoTransparency(System.Drawing.SystemColors.ActiveCaption)
        })

        ' Each call hands back its own array of new theme objects, so editing one result does not
        ' affect later calls.
        Return lstThemes.ToArray
    End Function
End Class
