' Declares the chart setting enumerations: legend visibility, axes, chart types, palettes, gauge
' kinds, arrangements and pointers, 3D levels and data-marker shapes. Several start at 1 rather
' than 0, so a stored 0 matches no member of those types.
Option Strict On
Option Explicit On

#Region "New Enum ChartShowLegend"

Public Enum ChartShowLegend
    Never = 0
    MainChartOnly = 1
    MainChartAndDashboard = 2
End Enum

#End Region
Public Enum ChartAxis As Byte
    X = 0
    Y = 1
    None = 2
End Enum
''' <summary>
''' Values count up from ColumnPlain = 1, so PiePlain is 9 and Number, the last, is 19.
''' </summary>
Public Enum ChartType As Byte
    ColumnPlain = 1
    ColumnStacked
    ColumnPercentStacked
    BarPlain
    BarStacked
    BarPercentStacked
    LinePlain
    LineSmooth
    PiePlain
    PieExploded
    AreaPlain
    AreaStacked
    AreaPercentStacked
    ScatterPlain
    BubblePlain
    DoughnutPlain
    DoughnutExploded
    Gauge
    Number
End Enum

''' <summary>
''' ReportPalette is 1 and each member adds one, ending at BrightPastelPalette = 13.
''' </summary>
Public Enum ChartPalette As Byte
    ReportPalette = 1
    DefaultPalette
    EarthTonesPalette
    ExcelPalette
    GrayScalePalette
    LightPalette
    PastelPalette
    SemiTransparentPalette
    BerryPalette
    ChocolatePalette
    FirePalette
    SeaGreenPalette
    BrightPastelPalette
End Enum

Public Enum ChartColumnGaugeType As Byte
    Radial = 1
    Linear
    Indicator
End Enum

''' <summary>
''' None is 1 here, so a default-initialised Chart3DOptions field, which holds 0, names no member.
''' </summary>
Public Enum Chart3DOptions
    None = 1
    Subtle3D
    Obvious3D
End Enum

Public Enum ChartDataMarkerType
    Square = 0
    Circle = 1
    Diamond = 2
    Triangle = 3
    Cross = 4
    Star4 = 5
    Star5 = 6
    Star6 = 7
    Star10 = 8
End Enum

Public Enum GaugeArrangement
    SeparateGauge = 1
    SubGauge
    AdditionalGaugeScale
End Enum

Public Enum GaugePointerType As Byte
    [Default] = 0
    Marker = 1
    Bar = 2
    Pointer = 3
    Thermometer = 4
    PointerWithTail = 5
    Arrow = 6
    ArrowWithTail = 7
End Enum
