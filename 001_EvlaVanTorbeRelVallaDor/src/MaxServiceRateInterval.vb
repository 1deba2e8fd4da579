' Enumerates interval units, with Disabled = 0, Minutes 1 and Hours 2.
#Region "MaxServiceRateInterval"
Public Enum MaxServiceRateInterval
    Disabled = 0
    Minutes
    Hours
End Enum
#End Region
