' Writes the shared-strings and styles parts of an XLSX workbook, and builds the Styles block of
' an older XML spreadsheet format. FENSALIXExcelSharedStrings streams each distinct string to its
' file when the string is first seen and returns that string's index. CCCXLSXStyle collects fonts,
' custom number formats and their combinations, removing duplicates, and SaveStyles writes them
' all as one stylesheet. FENSALIXCellXfsItem holds one combination and renders its own xf element.
' The classes ending in Old build per-column header and body styles whose list indexes become "s"
' style IDs. Every list here only grows, so an index handed out stays valid.
#Region "Imports"

Imports System.Text
Imports System.IO
Imports System.IO.Compression
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Timers
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft
Imports System.Net.Mail
Imports System.Runtime.Serialization.Json
Imports System.Collections.Concurrent
Imports System.Threading.SemaphoreSlim
Imports System.Drawing

#End Region

''' <summary>
''' Writes shared strings to the file as they arrive instead of holding them until the end. The
''' caller must construct it, call AddString for each cell text, then call Save once to close the
''' root element and release the file.
''' </summary>
Public Class FENSALIXExcelSharedStrings

#Region "Member Variables"

    ''' <summary>
    ''' Zero-based position of the next new si element, which equals how many distinct strings have
    ''' been written so far.
    ''' </summary>
    Private m_intNextSharedStringIndex As Integer = 0
    Private m_stmFile As FileStream = Nothing
    Private m_stmWriter As StreamWriter = Nothing
    ''' <summary>
    ''' Maps each raw, unsanitized string to its index, so a repeated string reuses the si entry
    ''' already written. Keys use the default ordinal comparer, so strings that differ only in case
    ''' get separate entries.
    ''' </summary>
    Private m_clnSharedStrings As New Dictionary(Of String, Integer)

#End Region

#Region "Public Procedures"

#Region "AddString"

    ''' <summary>
    ''' Returns the index a cell uses to refer to this string. The index is the order in which the
    ''' string was first written. For example, adding "A", "B", "A" returns 0, 1, 0 and writes only
    ''' two si elements.
    ''' </summary>
    Public Function AddString(strString As String) As Integer

        ' Save sets both streams to Nothing, so this check also catches calls made after Save.
        FENSALIXCheck.CheckCondition(m_stmFile IsNot Nothing AndAlso m_stmWriter IsNot Nothing, "Not initialised")

        Dim intReturn As Integer

        If m_clnSharedStrings.ContainsKey(strString) Then
            intReturn = m_clnSharedStrings.Item(strString)
        Else
            ' The text is sanitized only when written; the dictionary key stays the original
            ' string so later lookups match what callers pass in.
            m_stmWriter.WriteLine("<si><t>" + FENSALIXStringLibrary.SanitizeStringForXML(strString) + "</t></si>")
            intReturn = m_intNextSharedStringIndex
            m_clnSharedStrings.Add(strString, m_intNextSharedStringIndex)
            m_intNextSharedStringIndex = m_intNextSharedStringIndex + 1
        End If

        Return intReturn

    End Function

#End Region

#End Region

#Region "Public Events"
#End Region

#Region "Public Structures"
#End Region

#Region "Public Functions"
#End Region

#Region "Public Consructor"

    ''' <summary>
    ''' Opens the target file and writes the XML declaration and sst root straight away, so every
    ''' later AddString call only appends si lines.
    ''' </summary>
    Public Sub New(strSharedStringsFile As String)

        m_intNextSharedStringIndex = 0

        ' FileMode.Create truncates any existing file, and FileShare.None keeps other handles out
        ' until Save closes it.
        m_stmFile = New FileStream(strSharedStringsFile, FileMode.Create, FileAccess.Write, FileShare.None)

        Try
            m_stmWriter = New StreamWriter(m_stmFile)
        Catch ex As Exception
            Try
                m_stmFile.Close()
            Catch ex2 As Exception
            End Try
            ' The stream is closed before the exception is rethrown, so a failed writer setup does
            ' not leave the file locked.
            Throw
        End Try

        Try

            m_stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            m_stmWriter.WriteLine("<sst xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"">")

            m_clnSharedStrings.Clear()

        Catch ex As Exception
            m_stmWriter.Close()
            m_stmFile.Close()
        End Try
    End Sub
#End Region

#Region "Public Shared Variables"
#End Region

#Region "Public Properties"
#End Region

#Region "Save"

    ''' <summary>
    ''' Closes the sst root and flushes the writer before the file stream, so buffered text reaches
    ''' the disk. Setting both fields to Nothing makes AddString's check fail afterwards.
    ''' </summary>
    Public Sub Save()

        m_stmWriter.WriteLine("</sst>")
        m_stmWriter.Flush()
        m_stmFile.Flush()
        m_stmWriter.Close()
        m_stmFile.Close()
        m_stmWriter = Nothing
        m_stmFile = Nothing

    End Sub

#End Region

#Region "Private Procedures"
#End Region

#Region "Private Functions"
#End Region

#Region "Private Constructors"
#End Region

End Class

''' <summary>
''' Builds the cellXfs table of an XLSX stylesheet. Each style index it returns is the position of a
''' font and number-format pair in that table, and cells refer to their style by that position. The
''' constructor registers Tahoma 11 first, so font 0 and style 0 are always that default.
''' </summary>
Public Class CCCXLSXStyle

#Region "Member Variables"
#End Region

#Region "Constants"

    ''' <summary>
    ''' SpreadsheetML reserves the lower numFmtId values for built-in formats, so custom formats are
    ''' numbered from here.
    ''' </summary>
    Const cintNumberFormatStartIndex = 164

#End Region

#Region "Member Functions"

    Private m_lstFonts As New List(Of Font)
    Private m_lstCellXfs As New List(Of FENSALIXCellXfsItem)
    Private m_lstNumberFormats As New List(Of String)

#Region "AddOrGetStyle"

    ''' <summary>
    ''' Reuses a matching style where one exists and appends one otherwise. For example, in a new
    ''' instance, calling it with a bold font and "0.00" adds font 1 and format 164. FindStyleID
    ''' finds no match, so the call appends CellXfs entry 1 with fontId 1, numFmtId 164 and both
    ''' apply flags on, and returns 1.
    ''' </summary>
    Public Function AddOrGetStyle(Font As Font, strNumberFormat As String) As Integer

        Dim intFontID As Integer? = Nothing
        Dim intNumberFormatID As Integer? = Nothing

        If Font IsNot Nothing Then
            intFontID = AddFontIfNecessaryAndGetID(Font)
        End If

        If Len(strNumberFormat) > 0 Then
            intNumberFormatID = AddNumberFormatIfNecessaryAndGetID(strNumberFormat)
        End If

        ' An empty or Nothing format string counts as no format, so a font alone is enough to make
        ' a style.
        If intFontID IsNot Nothing OrElse intNumberFormatID IsNot Nothing Then

            ' A missing font or format matches only an entry whose matching apply flag is off, so
            ' a font-only style is never confused with a font plus format style.
            Dim ExistingStyleID As Integer? = FindStyleID(intFontID, intNumberFormatID)

            If ExistingStyleID IsNot Nothing Then
                Return ExistingStyleID.Value
            Else

                ' A component that was not supplied is stored as 0 with its apply flag off. Fill,
                ' border and xfId are always 0, which refer to the single entries SaveStyles
                ' writes for each.
                Dim CellXfItem As New FENSALIXCellXfsItem(intNumberFormatID.GetValueOrDefault(), 0, 0, intFontID.GetValueOrDefault(), 0, intFontID IsNot Nothing, intNumberFormatID IsNot Nothing)
                m_lstCellXfs.Add(CellXfItem)
                Return m_lstCellXfs.Count - 1

            End If

        Else

            ' Reached only when the caller supplied neither a font nor a number format; the
            ' condition is deliberately False so the check reports it.
            FENSALIXCheck.CheckCondition(False, "You did not provide any style information")

        End If

    End Function

#End Region

#Region "FindStyleID"

    ''' <summary>
    ''' Does a linear scan and returns the first CellXfs index whose font and number format both
    ''' match. Each side matches either by equal ID with its apply flag on, or by being Nothing with
    ''' the flag off. It returns Nothing when the arguments are both Nothing or when no entry
    ''' matches.
    ''' </summary>
    Public Function FindStyleID(intFontID As Integer?, intNumberFormatID As Integer?) As Integer?

        If intFontID IsNot Nothing OrElse intNumberFormatID IsNot Nothing Then
            For intCellXfsCtr As Integer = 0 To m_lstCellXfs.Count - 1

                If (intFontID IsNot Nothing AndAlso m_lstCellXfs(intCellXfsCtr).FontID = intFontID.Value AndAlso m_lstCellXfs(intCellXfsCtr).ApplyFont) OrElse (intFontID Is Nothing AndAlso m_lstCellXfs(intCellXfsCtr).ApplyFont = False) Then
                    If (intNumberFormatID IsNot Nothing AndAlso m_lstCellXfs(intCellXfsCtr).NumberFormatID = intNumberFormatID.Value AndAlso m_lstCellXfs(intCellXfsCtr).ApplyNumberFormat) OrElse (intNumberFormatID Is Nothing AndAlso m_lstCellXfs(intCellXfsCtr).ApplyNumberFormat = False) Then
                        Return intCellXfsCtr
                    End If
                End If

            Next
            Return Nothing
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region "AddFontIfNecessaryAndGetID"

    ''' <summary>
    ''' The returned ID is the font's position in the fonts element that SaveStyles writes. That
    ''' position is the fontId the xf entries refer to.
    ''' </summary>
    Public Function AddFontIfNecessaryAndGetID(Font As Font) As Integer

        FENSALIXCheck.CheckNotNothing(Font, "Font")

        For intFontCtr As Integer = 0 To m_lstFonts.Count - 1
            ' Matching relies on Font.Equals, so a separately created Font that compares equal
            ' reuses the existing ID.
            If m_lstFonts(intFontCtr).Equals(Font) Then
                Return intFontCtr
            End If
        Next

        '' Not present, add:

        m_lstFonts.Add(Font)
        Return m_lstFonts.Count - 1

    End Function

#End Region

#Region "AddNumberFormatIfNecessaryAndGetID"

    ''' <summary>
    ''' Returns the numFmtId for the format string, offset by the start index. For example, the
    ''' first distinct format gets 164 and the second gets 165. Passing the first format again
    ''' returns 164 without adding anything.
    ''' </summary>
    Public Function AddNumberFormatIfNecessaryAndGetID(strNumberFormat As String) As Integer

        FENSALIXCheck.CheckNotBlank(strNumberFormat, "strNumberFormat")

        For intNumberFormatCtr As Integer = 0 To m_lstNumberFormats.Count - 1
            If m_lstNumberFormats(intNumberFormatCtr).Equals(strNumberFormat) Then
                ' Comparison is by exact string equality, so formats that differ only in case or
                ' spacing get separate IDs.
                Return intNumberFormatCtr + cintNumberFormatStartIndex
            End If
        Next

        '' Not present, add:

        m_lstNumberFormats.Add(strNumberFormat)
        Return m_lstNumberFormats.Count - 1 + cintNumberFormatStartIndex

    End Function

#End Region

#Region "SaveStyles"

    ''' <summary>
    ''' Writes the complete stylesheet in one pass, with its sections in the order SpreadsheetML
    ''' expects. Each list is written in index order, so IDs returned earlier line up with element
    ''' positions. The Finally block closes the file even when a write fails.
    ''' </summary>
    Public Sub SaveStyles(strFilename As String)

        Dim stmFile As FileStream = New FileStream(strFilename, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim stmWriter As StreamWriter = Nothing

        Try
            stmWriter = New StreamWriter(stmFile)
        Catch ex As Exception
            Try
                stmFile.Close()
            Catch ex2 As Exception

            End Try
        End Try

        Try

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<styleSheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:mc=""http://schemas.openxmlformats.org/markup-compatibility/2006"" mc:Ignorable=""x14ac"" xmlns:x14ac=""http://schemas.microsoft.com/office/spreadsheetml/2009/9/ac"">")

            '' Number formats:
            If m_lstNumberFormats.Count > 0 Then
                ' The numFmts section is left out when no custom format was added, leaving cells
                ' to built-in formats only.
                stmWriter.WriteLine("<numFmts count=""" + CStr(m_lstNumberFormats.Count) + """>")
                For intNumberFormatCtr As Integer = 0 To m_lstNumberFormats.Count - 1
                    ' Each numFmtId is recomputed from the list position plus the start index, so
                    ' it equals the value returned by AddNumberFormatIfNecessaryAndGetID.
                    stmWriter.WriteLine("<numFmt formatCode=""" + FENSALIXStringLibrary.SanitizeStringForXML(m_lstNumberFormats(intNumberFormatCtr)) + """ numFmtId=""" + CStr(intNumberFormatCtr + cintNumberFormatStartIndex) + """/>")
                Next
                stmWriter.WriteLine("</numFmts>")
            End If

            '' Fonts:

            stmWriter.WriteLine("<fonts count=""" + CStr(m_lstFonts.Count) + """ x14ac:knownFonts=""1"">")
            ' Only size, family name and bold are written; other Font properties such as italic or
            ' underline do not reach the file.
            For intFontCtr As Integer = 0 To m_lstFonts.Count - 1
                stmWriter.WriteLine("<font>")
                stmWriter.WriteLine("<sz val=""" + CStr(m_lstFonts(intFontCtr).SizeInPoints) + """/>")
                stmWriter.WriteLine("<name val=""" + m_lstFonts(intFontCtr).FontFamily.Name + """/>")
                ' Any style that includes Bold writes b, including Bold combined with italic
                ' or underline.
                If m_lstFonts(intFontCtr).Bold Then
                    stmWriter.WriteLine("<b/>")
                End If
                stmWriter.WriteLine("</font>")
            Next
            stmWriter.WriteLine("</fonts>")

            '' Fills:

            stmWriter.WriteLine("<fills count=""2"">")
            ' The fills section always has these two fixed entries, and every xf entry uses fillId
            ' 0.
            stmWriter.WriteLine("<fill>")
            stmWriter.WriteLine("<patternFill patternType=""none""/>")
            stmWriter.WriteLine("</fill>")
            stmWriter.WriteLine("<fill>")
            stmWriter.WriteLine("<patternFill patternType=""gray125""/>")
            stmWriter.WriteLine("</fill>")
            stmWriter.WriteLine("</fills>")

            '' Borders:

            stmWriter.WriteLine("<borders count=""1"">")
            ' A single empty border with borderId 0, which is the border every xf entry refers to.
            stmWriter.WriteLine("<border>")
            stmWriter.WriteLine("<left/>")
            stmWriter.WriteLine("<right/>")
            stmWriter.WriteLine("<top/>")
            stmWriter.WriteLine("<bottom/>")
            stmWriter.WriteLine("<diagonal/>")
            stmWriter.WriteLine("</border>")
            stmWriter.WriteLine("</borders>")

            '' Base styles (Don't know what these are, just copied from one sample XLSX description):

            stmWriter.WriteLine("<cellStyleXfs count=""1"">")
            ' The single base format; each xf entry's xfId of 0 points here.
            stmWriter.WriteLine("<xf numFmtId=""0"" fontId=""0"" fillId=""0"" borderId=""0""/>")
            stmWriter.WriteLine("</cellStyleXfs>")

            '' Style list:

            stmWriter.WriteLine("<cellXfs count=""" + CStr(m_lstCellXfs.Count) + """>")
            ' Entries are written in list order, so a cell's style index is its position in this
            ' sequence.
            For intCellXfsCtr As Integer = 0 To m_lstCellXfs.Count - 1
                stmWriter.WriteLine(m_lstCellXfs(intCellXfsCtr).GetXML())
            Next
            stmWriter.WriteLine("</cellXfs>")

            '' More base styles?:

            stmWriter.WriteLine("<cellStyles count=""1"">")
            stmWriter.WriteLine("<cellStyle name=""Normal"" xfId=""0"" builtinId=""0""/>")
            stmWriter.WriteLine("</cellStyles>")

            '' And something else ?:

            stmWriter.WriteLine("<dxfs count=""0""/>")
            stmWriter.WriteLine("<tableStyles count=""0"" defaultTableStyle=""TableStyleMedium2"" defaultPivotStyle=""PivotStyleMedium9""/>")

            '' The extensions (again just copied the example) :

            stmWriter.WriteLine("<extLst>")
            stmWriter.WriteLine("<ext uri=""{EB79DEF2-80B8-43e5-95BD-54CBDDF9020C}"" xmlns:x14=""http://schemas.microsoft.com/office/spreadsheetml/2009/9/main"">")
            stmWriter.WriteLine("<x14:slicerStyles defaultSlicerStyle=""SlicerStyleLight1""/>")
            stmWriter.WriteLine("</ext>")
            stmWriter.WriteLine("</extLst>")

            '' And finish: 

            stmWriter.WriteLine("</styleSheet>")

        Finally
            stmWriter.Flush()
            stmFile.Flush()
            stmWriter.Close()
            stmFile.Close()
        End Try


    End Sub

#End Region

#End Region

#Region "Public Structures"
#End Region

#Region "Public Functions"
#End Region

#Region "Public Consructor"

    Public Sub New()

        '' Initialise with default font:

        AddOrGetStyle(New Font("Tahoma", 11.0F, FontStyle.Regular), Nothing)

    End Sub
#End Region

End Class

''' <summary>
''' Immutable record of one cellXfs entry: component IDs plus flags that tell the reader whether to
''' apply the font and number format.
''' </summary>
Public Class FENSALIXCellXfsItem

#Region "Member Variables"
#End Region

#Region "Constants"
#End Region

#Region "Member Functions"
#End Region

#Region "Member Variables"

    Private m_intNumberFormatID As Integer
    Private m_intBorderID As Integer
    Private m_intFillID As Integer
    Private m_intFontID As Integer
    Private m_intxfID As Integer
    Private m_blnApplyFont As Boolean
    Private m_blnApplyNumberFormat As Boolean

#End Region

#Region "Public Procedures"
#End Region

#Region "Public Events"
#End Region

#Region "Public Structures"
#End Region

#Region "Public Functions"
#End Region

#Region "Public Constructor"

    ''' <summary>
    ''' The ID arguments are stored as given. The apply flags tell FindStyleID whether a 0 font or
    ''' format ID was really supplied.
    ''' </summary>
    Public Sub New(intNumberFormatID As Integer, intBorderID As Integer, intFillID As Integer, intFontID As Integer, intxfID As Integer, blnApplyFont As Boolean, blnApplyNumberFormat As Boolean)
        m_intNumberFormatID = intNumberFormatID
        m_intBorderID = intBorderID
        m_intFillID = intFillID
        m_intFontID = intFontID
        m_intxfID = intxfID
        m_blnApplyFont = blnApplyFont
        m_blnApplyNumberFormat = blnApplyNumberFormat
    End Sub

#End Region

#Region "Public Shared Variables"
#End Region

#Region "Public Properties"

    Public ReadOnly Property NumberFormatID As Integer
        Get
            Return m_intNumberFormatID
        End Get
    End Property

    Public ReadOnly Property BorderID As Integer
        Get
            Return m_intBorderID
        End Get
    End Property

    Public ReadOnly Property FillID As Integer
        Get
            Return m_intFillID
        End Get
    End Property

    Public ReadOnly Property FontID As Integer
        Get
            Return m_intFontID
        End Get
    End Property

    Public ReadOnly Property xfID As Integer
        Get
            Return m_intxfID
        End Get
    End Property

    Public ReadOnly Property ApplyFont As Boolean
        Get
            Return m_blnApplyFont
        End Get
    End Property

    Public ReadOnly Property ApplyNumberFormat As Boolean
        Get
            Return m_blnApplyNumberFormat
        End Get
    End Property

#End Region

#Region "GetXML"

    Public Function GetXML() As String

        ' The flags are written as "1" or "0" rather than Boolean text.
        Return String.Format("<xf numFmtId=""{0}"" fontId=""{1}"" fillId=""{2}"" borderId=""{3}"" xfId=""{4}"" applyFont=""{5}"" applyNumberFormat=""{6}""/>", NumberFormatID, FontID, FillID, BorderID, xfID, IIf(ApplyFont, "1", "0"), IIf(ApplyNumberFormat, "1", "0"))

    End Function

#End Region

#Region "Private Procedures"
#End Region

#Region "Private Functions"
#End Region

#Region "Private Constructors"
#End Region

End Class

''' <summary>
''' Builds the Styles element for the older XML spreadsheet format, which uses ss-prefixed
''' attributes. Each call to AddStyleForColumn appends new entries without checking for duplicates.
''' The indexes it returns map to style IDs "s0", "s1" and so on in GenerateStyleSheet.
''' </summary>
Public Class FENSALIXExcelXMLStyleSheetOld

#Region "Member Variables"
#End Region

#Region "Constants"
#End Region

#Region "Member Functions"

    Private m_lstStyles As New List(Of FENSALIXExcelXMLStyleSheetItemOld)

#Region "AddStyleForColumn"

    ''' <summary>
    ''' Adds an optional bold header style and then a body style for the column, and returns both
    ''' list indexes. For example, on an empty sheet a column with a header gets header 0 and body
    ''' 1. A following column without a header gets body 2 and a Nothing header ID.
    ''' </summary>
    Public Function AddStyleForColumn(col As ICCCAvailableColumn, blnIncludeHeader As Boolean) As FENSALIXExcelXMLStyleSheetItemIndexesOld

        FENSALIXCheck.CheckNotNothing(col, "col")

        Dim blnCurrentUserRestricted As Boolean

        ' True when the permissions lookup for the current user gives FieldDataHidden for this
        ' column; this decides below whether the body style gets a number format.
        blnCurrentUserRestricted = FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), col, CType(Nothing, FENSALIXUserProps)) = FieldPermissions.FieldDataHidden

        Dim intHeaderStyleID As Integer? = Nothing

        If blnIncludeHeader Then

            Dim HeaderStyle As New FENSALIXExcelXMLStyleSheetItemOld()

            ' The header takes its alignment from the label alignment, while the body uses the
            ' text alignment; each falls back to Left when unset.
            If col.LabelAlignID IsNot Nothing Then
                HeaderStyle.HorizontalAlignment = col.LabelAlignID.Value
            Else
                HeaderStyle.HorizontalAlignment = TextAlign.Left
            End If
            HeaderStyle.NumberFormat = Nothing       '' No Number Format required.
            HeaderStyle.VerticalAlignment = VerticalTextAlign.Center  '' For Heading cells only
            HeaderStyle.Bold = True                    '' For Heading cells only.
            m_lstStyles.Add(HeaderStyle)
            intHeaderStyleID = m_lstStyles.Count - 1

        End If

        Dim DataCellStyle As New FENSALIXExcelXMLStyleSheetItemOld

        If col.TextAlignID IsNot Nothing Then
            DataCellStyle.HorizontalAlignment = col.TextAlignID.Value
        Else
            DataCellStyle.HorizontalAlignment = TextAlign.Left
        End If

        ' The column's format is cleaned up for Excel before use, and only when there is one.
        Dim strNumberFormat As String = FENSALIXFieldLibrary.GetFormat(col)
        If Len(strNumberFormat) > 0 Then
            strNumberFormat = FENSALIXExcelFormatExpressions.SanitizeColumnTextFieldFormat(strNumberFormat)
        End If

        ' A hidden field gets no number format. GenerateStyleSheet then gives it the text format
        ' "@", so the column's formatting is not applied.
        If blnCurrentUserRestricted = False AndAlso Len(strNumberFormat) > 0 Then
            DataCellStyle.NumberFormat = strNumberFormat
        Else
            DataCellStyle.NumberFormat = Nothing    '' No Number Format required.
        End If
        DataCellStyle.VerticalAlignment = VerticalTextAlign.Center
        DataCellStyle.Bold = False

        m_lstStyles.Add(DataCellStyle)

        Dim intBodyStyleID As Integer = m_lstStyles.Count - 1

        Return New FENSALIXExcelXMLStyleSheetItemIndexesOld(intHeaderStyleID, intBodyStyleID)

    End Function

#End Region

#Region "GenerateStyleSheet"

    ''' <summary>
    ''' Generates the markup in list order so that each index from AddStyleForColumn becomes the
    ''' style ID "s" plus that index. A Default style always comes first, even when no column styles
    ''' were added.
    ''' </summary>
    Public Function GenerateStyleSheet() As String

        Dim strHorizontalAlign As String
        Dim strVerticalAlign As String
        Dim strStyle As New StringBuilder

        strStyle.AppendLine("<Styles>")

        '' First an empty thingo for use by the other cells:

        strStyle.AppendLine("<Style ss:ID=""Default"" ss:Name=""Normal"">")
        strStyle.AppendLine("<Alignment ss:Vertical=""Bottom""/>")
        strStyle.AppendLine("<Borders/>")
        strStyle.AppendLine("<Interior/>")
        strStyle.AppendLine("<NumberFormat/>")
        strStyle.AppendLine("<Protection/>")
        strStyle.AppendLine("</Style>")

        If m_lstStyles.Count > 0 Then

            '' Then the style array:

            For intStyleCtr As Integer = 0 To m_lstStyles.Count - 1
                ' Each style is written with explicit alignment, bold and number-format values
                ' instead of inheriting from Default.
                With m_lstStyles(intStyleCtr)

                    '' At first, the opening line for the style:
                    strStyle.AppendLine(String.Format("<Style ss:ID=""s{0}"">", intStyleCtr))

                    '' First handle the horizontal alignment:
                    strHorizontalAlign = "Center"        '' Default
                    ' Both alignments start as Center and keep that value if the enum holds
                    ' anything other than the cases below.
                    strVerticalAlign = "Center"        '' Default

                    Select Case .HorizontalAlignment
                        Case TextAlign.Center
                            strHorizontalAlign = "Center"
                        Case TextAlign.Left
                            strHorizontalAlign = "Left"
                        Case TextAlign.Right
                            strHorizontalAlign = "Right"
                    End Select

                    Select Case .VerticalAlignment
                        Case VerticalTextAlign.Center
                            strVerticalAlign = "Center"
                        Case VerticalTextAlign.Top
                            strVerticalAlign = "Top"
                        Case VerticalTextAlign.Bottom
                            strVerticalAlign = "Bottom"
                    End Select

                    strStyle.AppendLine(String.Format("<Alignment ss:Horizontal=""{0}"" ss:Vertical=""{1}"" ss:WrapText=""0""/>", strHorizontalAlign, strVerticalAlign))

                    strStyle.AppendLine(String.Format("<Font ss:Bold=""{0}""/>", IIf(.Bold, "1", "0")))

                    ' A Nothing or empty format is written as "@", the text format, so such cells
                    ' are never shown with a numeric format.
                    strStyle.AppendLine(String.Format("<NumberFormat ss:Format=""{0}""/>", IIf(Len(.NumberFormat) > 0, .NumberFormat, "@")))

                    '' Finally the closing </Style> tag:
                    strStyle.AppendLine("</Style>")

                End With

            Next

        End If

        strStyle.AppendLine("</Styles>")

        Return strStyle.ToString()

    End Function

#End Region

#End Region

#Region "Public Functions"
#End Region

#Region "Public Constructor"
#End Region

End Class

''' <summary>
''' Pairs the style indexes for one column. The header index is Nothing when no header was
''' requested.
''' </summary>
Public Class FENSALIXExcelXMLStyleSheetItemIndexesOld

#Region "Member Variables"
#End Region

#Region "Constants"
#End Region

#Region "Member Functions"

    Public Sub New(intHeaderStyleID As Integer?, intBodyStyleID As Integer)
        m_intHeaderStyleID = intHeaderStyleID
        m_intBodyStyleID = intBodyStyleID
    End Sub

    Private m_intHeaderStyleID As Integer?
    Private m_intBodyStyleID As Integer

#End Region

#Region "Public Procedures"
#End Region

#Region "Public Events"
#End Region

#Region "Public Structures"
#End Region

#Region "Public Functions"
#End Region

#Region "Public Constructor"
#End Region

#Region "Public Shared Variables"
#End Region

#Region "Public Properties"

    Public ReadOnly Property HeaderStyleID As Integer?
        Get
            Return m_intHeaderStyleID
        End Get
    End Property

    Public ReadOnly Property BodyStyleID As Integer
        Get
            Return m_intBodyStyleID
        End Get
    End Property

#End Region

#Region "Private Procedures"
#End Region

#Region "Private Functions"
#End Region

#Region "Private Constructors"
#End Region

End Class

''' <summary>
''' Mutable description of one style in the older format. GenerateStyleSheet reads these properties
''' to write each Style element.
''' </summary>
Public Class FENSALIXExcelXMLStyleSheetItemOld

#Region "Member Variables"
#End Region

#Region "Constants"
#End Region

#Region "Member Functions"
#End Region

#Region "Public Procedures"

    ''' <summary>
    ''' The defaults are centered both ways, with no number format and no bold; AddStyleForColumn
    ''' sets every property explicitly anyway.
    ''' </summary>
    Public Sub New()
        Me.HorizontalAlignment = TextAlign.Center
        Me.VerticalAlignment = VerticalTextAlign.Center
        Me.NumberFormat = Nothing
        Me.Bold = False
    End Sub

#End Region

#Region "Public Events"
#End Region

#Region "Public Structures"
#End Region

#Region "Public Functions"
#End Region

#Region "Public Consructor"
#End Region

#Region "Public Shared Variables"
#End Region

#Region "Public Properties"

    Public Property HorizontalAlignment As TextAlign

    Public Property VerticalAlignment As VerticalTextAlign

    Public Property NumberFormat As String

    Public Property Bold As Boolean

#End Region

#Region "Private Procedures"
#End Region

#Region "Private Functions"
#End Region

#Region "Private Constructors"
#End Region

End Class
