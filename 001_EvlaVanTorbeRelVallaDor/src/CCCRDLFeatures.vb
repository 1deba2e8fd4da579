Imports System.Web

''' <summary>
''' Display defaults read by the report writers. Every value except
''' OnlyUseRDLFeatureSettingsInDashboard lives in FENSALIXSessionStore under a "CCCRDLFeatures_"
''' key. Changing a key string leaves values stored under the old key unread.
''' </summary>
Public Class CCCRDLFeatures

#Region " Other default properties "

    ''' <summary>
    ''' Replicate the style & behaviour of the CAF to RDL exporter, if only the RDL is processed (And not the Class),
    ''' but the programmer is still using the class to control the xLSX O/P properties.
    ''' </summary>
    Public Shared Sub ResetToCAFDefaults()

        'For Report
        DefaultReportBackgroundColour = Nothing
        ' Each setting is set to Nothing, which its nullable or string type allows.
        ' OnlyUseRDLFeatureSettingsInDashboard is left untouched by the reset.
        DefaultTextForeColour = Nothing
        DefaultColumnHeaderForeColour = Nothing
        DefaultTextBackColour = Nothing
        DefaultColumnHeaderBackColour = Nothing
        ' Empties the bar colour list rather than removing it. Because reading the list creates it
        ' when absent, the key holds an empty list after a reset.
        ClearChartBarColours()

        'For Report heading
        DefaultReportTitleForeColour = Nothing
        DefaultReportTitleBackColour = Nothing

        DefaultTextFontName = Nothing
        DefaultTextFontSize = Nothing

        DefaultColumnHeaderFontName = Nothing
        DefaultColumnHeaderFontSize = Nothing

        DefaultMessageForeColour = Nothing
        DefaultMessageBackColour = Nothing

        'Chart properties for dashboard chart
        DefaultChartBackgroundColour = Nothing
        DefaultChartBorderColour = Nothing
        DefaultGaugeLabelFontSize = Nothing
        DefaultDashboardLegendFontSize = Nothing
        DefaultGaugeScaleFontSize = Nothing
    End Sub

#End Region

#Region " Other properties "

    ''' <summary>
    ''' If set to true, then any properties set using this class will only be used by the RDL if the RDL is being processed from within a Dashboard listing.
    ''' If set to false, then any properties set using this class will always be passed through to the RDL if it is being processed through any route.
    ''' </summary>
    Public Shared Property OnlyUseRDLFeatureSettingsInDashboard As Boolean = True

    Friend Shared Function ShouldUseRDLFeatureSettings(IsLoadingInDashboard As Boolean) As Boolean
        ' True when loading in a dashboard, or when the flag is off. It is false only outside a
        ' dashboard with the flag on, which is its default. Unlike the other settings this flag is
        ' a plain shared property, so one value applies to every session in the application.
        Return IsLoadingInDashboard OrElse Not CCCRDLFeatures.OnlyUseRDLFeatureSettingsInDashboard
    End Function

#End Region

#Region " Report properties "
    ''' <summary>
    ''' Getter and setter must use the same key string. The value is nullable so that
    ''' ResetToCAFDefaults can store Nothing.
    ''' </summary>
    Public Shared Property DefaultChartBackgroundColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultChartBackgroundColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultChartBackgroundColour", value)
        End Set
    End Property
    Public Shared Property DefaultChartBorderColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultChartBorderColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultChartBorderColour", value)
        End Set
    End Property
    Public Shared Property DefaultReportBackgroundColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultReportBackgroundColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultReportBackgroundColour", value)
        End Set
    End Property
    Public Shared Property DefaultTextForeColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultTextForeColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultTextForeColour", value)
        End Set
    End Property
    Public Shared Property DefaultColumnHeaderForeColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultColumnHeaderForeColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultColumnHeaderForeColour", value)
        End Set
    End Property
    Public Shared Property DefaultTextBackColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultTextBackColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultTextBackColour", value)
        End Set
    End Property
    Public Shared Property DefaultColumnHeaderBackColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultColumnHeaderBackColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultColumnHeaderBackColour", value)
        End Set
    End Property

    ''' <summary>
    ''' On first read an empty list is created and stored, so Add, Clear and the count check never
    ''' meet Nothing. The property is private; callers go through the methods below.
    ''' </summary>
    Private Shared ReadOnly Property ChartBarColours As Generic.List(Of Drawing.Color)
        Get
            Dim lst = FENSALIXSessionStore.GetItem(Of Generic.List(Of Drawing.Color))("CCCRDLFeatures_ChartBarColours")
            If lst Is Nothing Then
                lst = New Generic.List(Of Drawing.Color)
                FENSALIXSessionStore.SetItem("CCCRDLFeatures_ChartBarColours", lst)
            End If
            Return lst
        End Get
    End Property
    Public Shared Sub AddChartBarColour(Colour As Drawing.Color)
        ' Duplicates are kept and the order of adding is preserved, so the same colour may appear
        ' more than once.
        ChartBarColours.Add(Colour)
    End Sub
    Public Shared Sub ClearChartBarColours()
        ChartBarColours.Clear()
    End Sub
    ''' <summary>
    ''' Reading this also stores an empty list when none is present yet.
    ''' </summary>
    Friend Shared ReadOnly Property AreAnyChartBarColoursSpecified As Boolean
        Get
            Return ChartBarColours.Count > 0
        End Get
    End Property
    Friend Shared Function GetChartBarColoursAsArray() As Drawing.Color()
        ' ToArray returns a copy, so changes to the array do not reach the stored list.
        Return ChartBarColours.ToArray
    End Function

#End Region


#Region " Report Header Properties "

    ''' <summary>
    ''' This property manages the Report title's foreground colours overriding the Captions' set-up.
    ''' </summary>
    Public Shared Property DefaultReportTitleForeColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultReportTitleForeColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultReportTitleForeColour", value)
        End Set
    End Property

    ''' <summary>
    ''' This property manages the Report title's background colours overriding the Captions' set-up.
    ''' </summary>
    Public Shared Property DefaultReportTitleBackColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultReportTitleBackColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultReportTitleBackColour", value)
        End Set
    End Property

    ''' <summary>
    ''' This property manages the Report cell's font name.
    ''' </summary>
    Public Shared Property DefaultTextFontName As String
        Get
            Return FENSALIXSessionStore.GetItem(Of String)("CCCRDLFeatures_DefaultTextFontName")
        End Get
        Set(value As String)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultTextFontName", value)
        End Set
    End Property

    'get/set default Gauge label font size
    Public Shared Property DefaultGaugeLabelFontSize As Single?
        Get
            Return FENSALIXSessionStore.GetItem(Of Single?)("CCCRDLFeatures_DefaultGaugeLabelFontSize")
        End Get
        Set(value As Single?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultGaugeLabelFontSize", value)
        End Set
    End Property

    'get/set default Gauge scale font size
    Public Shared Property DefaultGaugeScaleFontSize As Single?
        Get
            Return FENSALIXSessionStore.GetItem(Of Single?)("CCCRDLFeatures_DefaultGaugeScaleFontSize")
        End Get
        Set(value As Single?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultGaugeScaleFontSize", value)
        End Set
    End Property

    Public Shared Property DefaultDashboardLegendFontSize As Single?
        Get
            Return FENSALIXSessionStore.GetItem(Of Single?)("CCCRDLFeatures_DefaultDashboardLegendFontSize")
        End Get
        Set(value As Single?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultDashboardLegendFontSize", value)
        End Set
    End Property
    ''' <summary>
    ''' This property manages the Report cell's font size.
    ''' </summary>
    Public Shared Property DefaultTextFontSize As Single?
        Get
            Return FENSALIXSessionStore.GetItem(Of Single?)("CCCRDLFeatures_DefaultTextFontSize")
        End Get
        Set(value As Single?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultTextFontSize", value)
        End Set
    End Property

#End Region 'Report Header Properties ------------------------------------------------------------------------------------------------------------------------------------------------------------------------

#Region " Column Header Properties "

    ''' <summary>
    ''' This property manages the Report Column Header cell's font name.
    ''' </summary>
    Public Shared Property DefaultColumnHeaderFontName As String
        Get
            Return FENSALIXSessionStore.GetItem(Of String)("CCCRDLFeatures_DefaultColumnHeaderFontName")
        End Get
        Set(value As String)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultColumnHeaderFontName", value)
        End Set
    End Property

    ''' <summary>
    ''' This property manages the Report Column Header cell's font size.
    ''' </summary>
    Public Shared Property DefaultColumnHeaderFontSize As Single?
        Get
            Return FENSALIXSessionStore.GetItem(Of Single?)("CCCRDLFeatures_DefaultColumnHeaderFontSize")
        End Get
        Set(value As Single?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultColumnHeaderFontSize", value)
        End Set
    End Property

#End Region 'Column Header Properties ------------------------------------------------------------------------------------------------------------------------------------------------------------------------

#Region " Message Properties "

    ''' <summary>
    ''' This property manages the report's message table foreground colours overriding the Captions' set-up.
    ''' </summary>
    Public Shared Property DefaultMessageForeColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultMessageForeColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultMessageForeColour", value)
        End Set
    End Property

    ''' <summary>
    ''' This property manages the report's message table background colours overriding the Captions' set-up.
    ''' </summary>
    Public Shared Property DefaultMessageBackColour As Drawing.Color?
        Get
            Return FENSALIXSessionStore.GetItem(Of Drawing.Color?)("CCCRDLFeatures_DefaultMessageBackColour")
        End Get
        Set(value As Drawing.Color?)
            FENSALIXSessionStore.SetItem("CCCRDLFeatures_DefaultMessageBackColour", value)
        End Set
    End Property

#End Region

End Class
