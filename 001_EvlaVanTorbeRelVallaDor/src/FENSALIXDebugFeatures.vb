' Holds two shared Boolean switches for debug features, each True by default.
Option Explicit On
Option Strict On

Public Class FENSALIXDebugFeatures

#Region " Debug... "
    Public Shared Property DebugFeaturesEnabled As Boolean = True
    Public Shared Property WarnAboutNotLoadedColumnsInCode As Boolean = True
#End Region

End Class
