' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.Schedule that the callers name.
Namespace Windows.Schedule

    Public Enum AddNewMode
        [None]
    End Enum

    Public Enum AllowAppointmentDrag
        [BetweenDays]
        [None]
    End Enum

    Public Enum Appearance
        [Standard]
    End Enum

    Public Enum BorderStyle
        [FixedSingle]
    End Enum

    Public Enum ConditionOperator
        [Equal]
    End Enum

    Public Enum Interval
        [Every10Minutes]
        [Every12Minutes]
        [Every15Minutes]
        [Every1Minute]
        [Every20Minutes]
        [Every2Minutes]
        [Every30Minutes]
        [Every3Minutes]
        [Every4Minutes]
        [Every60Minutes]
        [Every6Minutes]
        [OneMin]
        [TwoMin]
        [ThreeMin]
        [FourMin]
        [FiveMin]
        [SixMin]
        [TenMin]
        [FifteenMin]
        [TwentyMin]
        [ThirtyMin]
        [SixtyMin]
    End Enum

    Public Enum ScheduleDayOfWeek
        [Friday]
        [Monday]
        [Saturday]
        [Sunday]
        [Thursday]
        [Tuesday]
        [Wednesday]
    End Enum

    Public Enum ScheduleView
        [DayView]
        [MonthView]
        [WorkWeek]
        [WeekView]
    End Enum

    Public Enum ThemedArea
        [All]
        [None]
    End Enum

    Public Enum TimeFormat
        [Hour24]
    End Enum

    Public Enum TriState
        [Empty]
        [True]
        [False]
    End Enum

    Public Enum AppointmentChange
        [All]
        [StartTime]
        [EndTime]
        [Text]
        [Description]
    End Enum

End Namespace
