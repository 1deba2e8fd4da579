' Builds a read-only, formatted summary of a file import definition in a rich text box, so the
' user can confirm it before the import starts. SetTextFromImportDefinition reads the first
' definition row and emits headings and name/value pairs in a fixed order. Every helper appends to
' the end of the same RichTextBoxSummary and formats only the text it just appended, so the layout
' of the summary follows directly from the order of calls. A single OLEDB check made up front
' decides whether the text-file block or the database-connection block is shown.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAdHocSummaryPanel

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole summary on each call. The definition must hold at least one
    ''' ImportDefinition row, because only row 0 is read.
    ''' </summary>
    Public Sub SetTextFromImportDefinition(ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet)
        Dim strImportType As String
        Dim strImportBehaviour As String
        Dim blnIsOLEDBImport As Boolean

        FENSALIXCheck.CheckNotNothing(ImportDefinition, "ImportDefinition")

        ' Computed once and reused to choose between the text-file and database sections below; a
        ' missing source type is passed as its default value.
        blnIsOLEDBImport = FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault())

        RichTextBoxSummary.Clear()
        AddFormattedText("Click 'Next' to confirm the following information and start importing:", Color.Black, True, True)

        AddNewLine()

        strImportType = ""
        ' Any source type other than delimited or fixed width is labelled Database here, whatever
        ' the OLEDB flag above says.
        Select Case ImportDefinition.ImportDefinition(0).ImportSourceType
            Case ImportSourceType.Delimited
                strImportType = "Delimited"
            Case ImportSourceType.FixedWidth
                strImportType = "Fixed Width"
            Case Else
                strImportType = "Database"
        End Select

        AddNameValuePair("Import Type", strImportType)
        AddNewLine()
        AddNewLine()

        If blnIsOLEDBImport = False Then
            AddFormattedText("General Text File Import Settings", Color.Black, True, True)
            AddNewLine()
        End If

        ' Delimiter and qualifier apply only to delimited files; Len returns 0 for both an empty
        ' string and Nothing, and either case is shown as None.
        If ImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.Delimited Then

            If Len(ImportDefinition.ImportDefinition(0).FieldDelimiter) > 0 Then
                AddNameValuePair("Field/Column Delimiter", ImportDefinition.ImportDefinition(0).FieldDelimiter)
            Else
                AddNameValuePair("Field/Column Delimiter", "None")
            End If

            If Len(ImportDefinition.ImportDefinition(0).TextQualifier) > 0 Then
                AddNameValuePair("Text Qualifier", ImportDefinition.ImportDefinition(0).TextQualifier)
            Else
                AddNameValuePair("Text Qualifier", "None")
            End If

        End If

        If blnIsOLEDBImport = False Then

            If Len(ImportDefinition.ImportDefinition(0).RowDelimiter) > 0 Then
                AddNameValuePair("Row Delimiter", ImportDefinition.ImportDefinition(0).RowDelimiter)
            Else
                AddNameValuePair("Row Delimiter", "None")
            End If

            AddNameValuePair("Source File", ImportDefinition.ImportDefinition(0).TextImportFileName)

            AddNameBooleanValuePair("File Includes Row Header", ImportDefinition.ImportDefinition(0).IncludesRowHeader.GetValueOrDefault())
            AddNameBooleanValuePair("Is File Multi Line", ImportDefinition.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault())

        End If


        If blnIsOLEDBImport = True Then

            Dim ConnectionType As CCCOLEDBBaseConnectionType

            AddFormattedText("Database Connection Details", Color.Black, True, True)
            AddNewLine()

            ' The factory builds a connection description from the definition, and its
            ' applicability flags decide which connection parameters are shown.
            ConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition)

            AddNameValuePair("Source Of Data", ConnectionType.GetSourceDescription(ImportDefinition.LineFormats))

            ' A manually editable connection string is shown whole, and the individual parameters
            ' are then skipped.
            If ConnectionType.IsConnectionStringManuallyEditable Then
                AddNameValuePair("Connection String", ConnectionType.DisplayConnectionString)
            Else

                If ConnectionType.ConnectionStringDataSourceParameterIsApplicable Then
                    AddNameValuePair(ConnectionType.DataSourceCaption, ConnectionType.DataSource)
                End If

                If ConnectionType.ConnectionStringDatabaseNameParameterIsApplicable Then
                    AddNameValuePair("Database Name", ConnectionType.DatabaseName)
                End If

                If ConnectionType.ConnectionStringUseTrustedConnectionParameterIsApplicable Then
                    AddNameBooleanValuePair("Use Trusted Authentication", ConnectionType.UseTrustedConnection)
                End If

                ' Credentials are listed only when trusted authentication is not applicable or is
                ' turned off. The password is always shown as the same eight asterisks, not its
                ' real value or length.
                If ConnectionType.ConnectionStringUseTrustedConnectionParameterIsApplicable = False OrElse ConnectionType.UseTrustedConnection = False Then

                    If ConnectionType.ConnectionStringUsernameParameterIsApplicable Then
                        AddNameValuePair("Username", ConnectionType.Username)
                    End If

                    If ConnectionType.ConnectionStringPasswordParameterIsApplicable Then
                        AddNameValuePair("Password", "********")
                    End If

                End If

                If ConnectionType.IsFileContainsRowHeaderApplicable Then
                    AddNameBooleanValuePair("File Includes Row Header", ConnectionType.FileContainsRowHeader)
                End If

            End If

        End If

        AddFormattedText("Import Settings", Color.Black, True, True)
        AddNewLine()

        ' Stays Unknown for any behaviour value not matched by the cases below.
        strImportBehaviour = "Unknown"
        Select Case ImportDefinition.ImportDefinition(0).ImportBehaviour.Value
            Case ImportBehaviour.ClearAllAndInsert
                strImportBehaviour = "Clear All And Insert"
            Case ImportBehaviour.Insert
                strImportBehaviour = "Insert"
            Case ImportBehaviour.InsertAndUpdate
                strImportBehaviour = "Insert And Update"
            Case ImportBehaviour.InsertWhereNotExists
                strImportBehaviour = "Insert Where Not Exists"
            Case ImportBehaviour.UpdateWhereExists
                strImportBehaviour = "Update Where Exists"
        End Select
        AddNameValuePair("Import Behaviour", strImportBehaviour)

        AddNameBooleanValuePair("Import In Batches", ImportDefinition.ImportDefinition(0).ImportDataInBatches.GetValueOrDefault())

        ' Leaves the caret at the end with nothing selected, so the last formatted run does not
        ' appear highlighted.
        RichTextBoxSummary.Select(Len(RichTextBoxSummary.Text), 0)

    End Sub

    ''' <summary>
    ''' Booleans render as a bold YES or NO after a label in regular weight.
    ''' </summary>
    Private Sub AddNameBooleanValuePair(ByVal strName As String, ByVal blnValue As Boolean)
        AddFormattedText(strName & ": ", Color.Black, False, False)
        If blnValue = True Then
            AddFormattedText("YES", Color.Black, True, True)
        Else
            AddFormattedText("NO", Color.Black, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Example: ("Import Type", "Delimited") appends "Import Type: " in regular weight, then
    ''' "Delimited" in bold followed by two line breaks, so each pair sits on its own line with a
    ''' blank line after it.
    ''' </summary>
    Private Sub AddNameValuePair(ByVal strName As String, ByVal strValue As String)
        AddFormattedText(strName & ": ", Color.Black, False, False)
        AddFormattedText(strValue, Color.Black, True, True)
    End Sub

    ''' <summary>
    ''' Appends a single break, used to widen the gap after headings and sections.
    ''' </summary>
    Private Sub AddNewLine()
        RichTextBoxSummary.AppendText(vbCrLf)
    End Sub

    ''' <summary>
    ''' Reports, through ByRef, where the appended text starts and the index of its last character,
    ''' using the text length before and after the append. Example: with 5 characters already
    ''' present, appending "Insert" with breaks adds 10 characters, giving LineStart 5 and LineEnd
    ''' 14.
    ''' </summary>
    Private Sub AddLine(ByVal Text As String, ByVal blnTerminateWithCrLf As Boolean, ByRef LineStart As Integer, ByRef LineEnd As Integer)

        LineStart = RichTextBoxSummary.Text.Length

        If blnTerminateWithCrLf = True Then
            RichTextBoxSummary.AppendText(Text & vbCrLf & vbCrLf)
        Else
            RichTextBoxSummary.AppendText(Text)
        End If

        LineEnd = RichTextBoxSummary.Text.Length - 1

    End Sub

    ''' <summary>
    ''' Appends the text, then selects from its start and applies the colour and a bold or regular
    ''' copy of the panel's font. DeselectAll ends the selection so later appends are not styled by
    ''' it.
    ''' </summary>
    Private Sub AddFormattedText(ByVal strText As String, ByVal Colour As Color, ByVal blnIsBold As Boolean, ByVal blnTerminateWithCrLf As Boolean)
        Dim intLineStart As Integer
        Dim intLineEnd As Integer

        AddLine(strText, blnTerminateWithCrLf, intLineStart, intLineEnd)

        RichTextBoxSummary.Select(intLineStart, intLineEnd)
        RichTextBoxSummary.SelectionColor = Colour

        If blnIsBold = True Then
            RichTextBoxSummary.SelectionFont = New Font(Me.Font, FontStyle.Bold)
        Else
            RichTextBoxSummary.SelectionFont = New Font(Me.Font, FontStyle.Regular)
        End If

        RichTextBoxSummary.DeselectAll()

    End Sub

End Class
