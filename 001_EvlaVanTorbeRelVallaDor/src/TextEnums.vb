' Declares Byte-backed enumerations for text file formats, alignment, orientation, vertical
' alignment, qualifiers, letter case and And/Or logic.
Option Strict On
Option Explicit On


#Region "Enum TextFormat"
Public Enum TextFormat As Byte
    RichTextFile = 1
    PlainTextFile
    XML
    HTML
End Enum
#End Region

#Region "Enum TextAlign"
Public Enum TextAlign As Byte
    Left
    Center
    Right
End Enum
#End Region

#Region "Enum TextOrientation"
Public Enum TextOrientation As Byte
    Horizontal = 0
    VerticalTopToBottom
    VerticalBottomToTop
End Enum
#End Region

#Region "Enum VerticalTextAlign"
Public Enum VerticalTextAlign As Byte
    Top = 0
    Center
    Bottom
End Enum
#End Region

#Region "Text Qualifier"
Public Enum TextQualifier As Byte
    SingleQuotes = 0
    DoubleQuotes
    None
End Enum
#End Region

#Region "Enum TextCase"
''' <summary>
''' Starts at NoCaseEnforced = 1, so UseGlobalSetting is 5 and SentenceCase 6.
''' </summary>
Public Enum TextCase As Byte
    NoCaseEnforced = 1
    UpperCase
    LowerCase
    MixedCase
    UseGlobalSetting
    SentenceCase
End Enum
#End Region

#Region "LogicAndOr"
Public Enum LogicAndOr As Byte
    ''' <summary>
    ''' And and Or are bracketed because they are keywords; And is 0 and Or 1.
    ''' </summary>
    [And] = 0
    [Or]
End Enum
#End Region
