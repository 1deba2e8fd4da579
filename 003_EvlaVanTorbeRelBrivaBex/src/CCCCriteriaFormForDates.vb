' Edits one date or date-time filter criterion. CopyFromCriteriaRowIntoControls reads the criteria
' row's operator, stored value (Expression2), display text and two additional expressions into
' radio buttons, calendars and period pickers, and CopyFromControlsIntoCriteriaRow writes the
' choices back. Four top-level options (From, To, Between, Equals) each show one panel through
' DisplayPanels, and a sub-option inside a panel enables its own inputs through matching Tag
' values. Relative periods are turned into a concrete date when saved, but the display text keeps
' the period words so that loading can parse them back into the pickers. The Options field is
' resolved on load and sets the calendar formats and whether the time-related controls stay
' visible.
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCCriteriaFormForDates
    ''' <summary>
    ''' Date/time granularity for this criterion, resolved during load: from the available column
    ''' when one is found, then from the row's custom criteria type, then DateAndTime as the last
    ''' default.
    ''' </summary>
    Dim Options As DateTimeOptions?
    ''' <summary>
    ''' Restores the form from CriteriaExpressionRow. The operator picks the top-level panel, and
    ''' the display text (Expression2DisplayValues) tells the sub-options apart. The display text is
    ''' split on spaces, so its word layout must match what CopyFromControlsIntoCriteriaRow writes.
    ''' </summary>
    Protected Overrides Sub CopyFromCriteriaRowIntoControls()
        MyBase.CopyFromCriteriaRowIntoControls()
        ' A column's own DateTimeOptions take priority over the row's CustomCriteriaType below.
        Dim Col As ICCCAvailableColumn = ReportUserViews.GetAvailableColumn(CriteriaExpressionRow)
        If Col IsNot Nothing Then
            Options = Col.DateTimeOptions
        End If
        ' Sets a default before any parsing. Checking it raises optFromTop_CheckedChanged, which
        ' shows the Equals panel and, through ifNotCheckedBefore, selects optEqualsDate if no
        ' sub-option there is checked.
        optEqualsTop.Checked = True
        ' Fallback chain: Date gives DateOnly, DateTime gives DateAndTime, DateTimeSeconds gives
        ' DateAndTimeWithSeconds. Any other type leaves Options as Nothing for the default below.
        If Options Is Nothing Then
            If CriteriaExpressionRow.CustomCriteriaType Is Nothing = False Then
                If CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.Date Then
                    Options = VallaDor.DateTimeOptions.DateOnly
                ElseIf CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.DateTime Then
                    Options = VallaDor.DateTimeOptions.DateAndTime
                ElseIf CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.DateTimeSeconds Then
                    Options = VallaDor.DateTimeOptions.DateAndTimeWithSeconds
                End If

            End If
        End If
        If Options Is Nothing = True Then
            Options = VallaDor.DateTimeOptions.DateAndTime
        End If
        ' The same options go to all five pickers. For a date-only setting, each call repeats the
        ' same hide-and-resize steps on the shared panels, so the result is the same as running
        ' them once.
        SetDatePickerOptions(CalenderBetweenTimeFrom, Options)
        SetDatePickerOptions(CalenderBetweenTimeTo, Options)
        SetDatePickerOptions(CalenderFromDate, Options)
        SetDatePickerOptions(CalenderToDate, Options)
        SetDatePickerOptions(CalendeEqualsDate, Options)
        ' These three pickers get fixed formats whatever Options holds: the in-day picker shows
        ' only a date, and the two additional-time pickers show only a time.
        CalendarBetweenInDay.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Short
        CalenderAdditionTimeFrom.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        CalenderAdditionTimeTo.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        ' A required criterion cannot be blank. Otherwise blank is preselected, and it is replaced
        ' below only when the row carries display text for another operator.
        If CriteriaExpressionRow.IsRequired = True Then
            optBlank.Enabled = False
        Else
            optBlank.Checked = True
        End If
        ' In single-value mode only the Equals date and Equals period choices stay usable. Every
        ' range option, the During option and the additional-filters group box are disabled.
        If NeedToSelectJustASingleValue = True Then
            optBetweenTop.Enabled = False
            optFromTop.Enabled = False
            optToTop.Enabled = False
            optEqualsDuring.Enabled = False
            CccGroupBox3.Enabled = False
        End If
        ' Empty display text means nothing is restored, so the defaults chosen above stand.
        If Len(CriteriaExpressionRow.Expression2DisplayValues) > 0 Then
            ' The Between operator covers four saved shapes, told apart by their display text:
            ' "Between <date> AND <date>", "Between n Unit Ago/Ahead AND n Unit Ago/Ahead", "In
            ' Day <date>", and "During the Day <date>". The last one is saved from the Equals
            ' panel but uses the Between operator.
            If CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween Then ' "Between" Then
                optBetweenTop.Checked = True
                Dim Values() As String = Nothing
                If (Len(CriteriaExpressionRow.Expression2) > 0) Then
                    ' Expression2 holds two values joined by a comma, such as the from and to
                    ' dates. It is passed through EnsureStringIsNotEnclosed with a single quote
                    ' and then split into its two parts.
                    Values = CCCStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "'").Split(",")
                End If
                ' Here "Ago" and "Ahead" are matched case-sensitively, unlike the upper-cased
                ' checks in the From and To branches.
                If CriteriaExpressionRow.Expression2DisplayValues.StartsWith("Between", StringComparison.OrdinalIgnoreCase) AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Ago") = False AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Ahead") = False Then
                    optBetweenDates.Checked = True

                    ' Both calendars are filled only when exactly two values were found. Otherwise
                    ' they keep their current values.
                    If (Len(CriteriaExpressionRow.Expression2) > 0) AndAlso (Values IsNot Nothing AndAlso Values.Length = 2) Then

                        CalenderBetweenTimeFrom.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(0))
                        CalenderBetweenTimeFrom.IsNullDate = False
                        CalenderBetweenTimeTo.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(1))
                        CalenderBetweenTimeTo.IsNullDate = False
                    End If
                Else

                    ' The first stored value is the start of the day range written on save. It
                    ' becomes the During date.
                    If CriteriaExpressionRow.Expression2DisplayValues.StartsWith("During", StringComparison.OrdinalIgnoreCase) Then
                        optEqualsTop.Checked = True
                        optEqualsDuring.Checked = True
                        calenderDuringDateTime.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(0))
                        calenderDuringDateTime.IsNullDate = False
                    ElseIf CriteriaExpressionRow.Expression2DisplayValues.StartsWith("Between", StringComparison.OrdinalIgnoreCase) AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("AND") Then
                        optBetweenPeriods.Checked = True
                        ' Example: "Between 2 Weeks Ago AND 1 Months Ahead" splits into tokens 0
                        ' to 7, so the count, unit and direction of each end are at indexes 1, 2,
                        ' 3 and 5, 6, 7. A trailing ",Time Between" segment sticks to token 7, and
                        ' GetAgoAheadIndex still copes because it only checks whether "AGO" is
                        ' contained.
                        Values = CriteriaExpressionRow.Expression2DisplayValues.Split(" ")

                        txtBetweenPeriodFrom.Text = Values(1)
                        cmbBetweenPeriodFrom.SelectedIndex = GetPeriodIndex(Values(2))
                        cmbBetweenAgoAheadFrom.SelectedIndex = GetAgoAheadIndex(Values(3))
                        txtBetweenPeriodTo.Text = Values(5)
                        cmbBetweenPeriodTo.SelectedIndex = GetPeriodIndex(Values(6))
                        cmbBetweenAgoAheadTo.SelectedIndex = GetAgoAheadIndex(Values(7))


                    Else
                        ' "In Day" text: the first stored value is the start of the chosen day.
                        optBetweenInDay.Checked = True
                        CalendarBetweenInDay.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(0))
                        CalendarBetweenInDay.IsNullDate = False
                    End If
                End If

            ElseIf (CriteriaExpressionRow._Operator = FilterOperator.OperatorGreaterThanOrEquals OrElse CriteriaExpressionRow._Operator = FilterOperator.OperatorGreaterThan) Then
                optFromTop.Checked = True
                Dim vals As String() = Nothing
                ' Example: "From 3 Days Ago" gives vals(1)="3", vals(2)="Days", vals(3)="Ago". The
                ' period is restored from the text, not from Expression2, because Expression2 only
                ' holds the date that was worked out at save time.
                If (CriteriaExpressionRow.Expression2DisplayValues.ToUpper.Contains("AGO") = True OrElse CriteriaExpressionRow.Expression2DisplayValues.ToUpper.Contains("AHEAD") = True) Then
                    vals = CriteriaExpressionRow.Expression2DisplayValues.Split(" ")
                    txtFromPeriodNumber.Text = vals(1).Trim()
                    cmbFromPeriod.SelectedIndex = GetPeriodIndex(vals(2))
                    cmbFromAgoAhead.SelectedIndex = GetAgoAheadIndex(vals(3))
                    optFromPeriod.Checked = True
                Else
                    optFromDate.Checked = True
                    ' A fixed date is restored from the stored Expression2, not from the formatted
                    ' display text.
                    CalenderFromDate.Value = FENSALIXDataTypeConverter.Convert(Of Date)(CCCStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "'"))
                    CalenderFromDate.IsNullDate = False
                End If
            ElseIf (CriteriaExpressionRow._Operator = FilterOperator.OperatorLessThanOrEquals OrElse CriteriaExpressionRow._Operator = FilterOperator.OperatorLessThan) Then
                optToTop.Checked = True
                Dim vals As String() = Nothing
                ' Same parsing as the From branch, for display text such as "To 1 Months Ahead".
                If (CriteriaExpressionRow.Expression2DisplayValues.ToUpper.Contains("AGO") = True OrElse CriteriaExpressionRow.Expression2DisplayValues.ToUpper.Contains("AHEAD") = True) Then
                    vals = CriteriaExpressionRow.Expression2DisplayValues.Split(" ")
                    txtToPeriodNumber.Text = vals(1).Trim()
                    cmbToPeriod.SelectedIndex = GetPeriodIndex(vals(2))
                    cmbToAgoAhead.SelectedIndex = GetAgoAheadIndex(vals(3))
                    optToPeriod.Checked = True
                Else
                    optToDate.Checked = True
                    CalenderToDate.Value = FENSALIXDataTypeConverter.Convert(Of Date)(CCCStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "'"))
                    CalenderToDate.IsNullDate = False
                End If

            ElseIf CriteriaExpressionRow._Operator = FilterOperator.OperatorEquals Then
                optEqualsTop.Checked = True
                ' "Equals <date>" with no period words means a fixed date. Any other Equals text
                ' is parsed as "Equals n Unit Ago/Ahead".
                If CriteriaExpressionRow.Expression2DisplayValues.ToUpper.Contains("EQUALS") AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Ago") = False AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Ahead") = False Then
                    optEqualsDate.Checked = True
                    CalendeEqualsDate.Value = FENSALIXDataTypeConverter.Convert(Of Date)(CCCStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.Expression2, "'"))
                    CalendeEqualsDate.IsNullDate = False
                Else
                    optEqualsPeriods.Checked = True
                    Dim vals As String() = Nothing
                    vals = CriteriaExpressionRow.Expression2DisplayValues.Split(" ")
                    txtEqualsPeriodNumber.Text = vals(1).Trim()
                    cmbEqualsPeriods.SelectedIndex = GetPeriodIndex(vals(2))
                    cmbEqualsAgoAhead.SelectedIndex = GetAgoAheadIndex(vals(3))

                End If
            ElseIf CriteriaExpressionRow._Operator = FilterOperator.OperatorIsBlank Then
                optBlank.Checked = True

            End If

        End If

        ' AdditionalExpression1 holds "from,to" time-of-day strings, for example
        ' "08:30:00,17:00:00". Each part is converted to a Date for the time pickers.
        If CCCBlankLibrary.IsBlank(CriteriaExpressionRow.AdditionalExpression1) = False Then
            Dim Values() As String = CCCStringLibrary.EnsureStringIsNotEnclosed(CriteriaExpressionRow.AdditionalExpression1, "'").Split(",")
            chkAdditionalTime.Checked = True
            CalenderAdditionTimeFrom.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(0))
            CalenderAdditionTimeTo.Value = FENSALIXDataTypeConverter.Convert(Of Date)(Values(1))
        End If
        If CCCBlankLibrary.IsBlank(CriteriaExpressionRow.AdditionalExpression2) = False Then
            chkAdditionalPeriods.Checked = True
            ' The leading digit selects the list kind: 0 means weekdays and anything else means
            ' months. The list must be filled before its items can be checked below.
            If CriteriaExpressionRow.AdditionalExpression2.StartsWith("0") Then
                AddComboItems(0)
                cmbAdditional.SelectedIndex = 0
            Else
                AddComboItems(1)
                cmbAdditional.SelectedIndex = 1

            End If
            ' Mid is 1-based. For "0[2,4]" (length 6), Mid(s, 3, 3) gives "2,4", which strips the
            ' leading kind digit with its bracket and the closing bracket.
            Dim Values() As String = Mid(CriteriaExpressionRow.AdditionalExpression2, 3, CriteriaExpressionRow.AdditionalExpression2.Length - 3).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            For Each i In Values

                ' Stored numbers are 1-based and list indexes are 0-based. Weekday 2 checks Monday
                ' at index 1, and month 3 checks March at index 2.
                chkBoxAdditionalValues.SetItemChecked(Convert.ToInt16(i) - 1, True)
            Next


        End If


        ' Called after all controls are restored.
        SetButtons()
    End Sub


    ''' <summary>
    ''' Writes the form back into CriteriaExpressionRow. The checked top option and its sub-option
    ''' decide Expression2, the operator and the display text, then the optional time and
    ''' weekday/month filters are added. The display text's word order is what the load side splits
    ''' on.
    ''' </summary>
    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()
        ' Reset first so that only the three Between sub-options leave a nonzero flag: 1 for
        ' dates, 2 for periods, 3 for in-day. During uses the Between operator but keeps 0.
        CriteriaExpressionRow.BetweenFlag = 0
        If optFromTop.Checked = True Then

            If optFromDate.Checked = True Then
                CriteriaExpressionRow.Expression2 = GetValue(CalenderFromDate)
                CriteriaExpressionRow._Operator = FilterOperator.OperatorGreaterThanOrEquals ' ">="
                CriteriaExpressionRow.Expression2DisplayValues = "From " & GetFormattedDateValues(GetValue(CalenderFromDate))
            ElseIf optFromPeriod.Checked = True Then
                ' The relative period is frozen into a date at save time. For example, "3", Ago
                ' and Days gives today's date minus 3 days at 00:00:00.
                CriteriaExpressionRow.Expression2 = getAgoAheadDate(txtFromPeriodNumber.Text, cmbFromAgoAhead.SelectedIndex, cmbFromPeriod.SelectedIndex).ToString()
                CriteriaExpressionRow._Operator = FilterOperator.OperatorGreaterThanOrEquals ' ">="
                ' Produces "From <n> <unit item> <direction item>", the exact token layout the
                ' load side parses.
                CriteriaExpressionRow.Expression2DisplayValues = "From " & txtFromPeriodNumber.Text & " " & Convert.ToString(cmbFromPeriod.SelectedItem) & " " & Convert.ToString(cmbFromAgoAhead.SelectedItem)
            End If
        ElseIf optToTop.Checked Then
            If optToDate.Checked = True Then
                CriteriaExpressionRow.Expression2 = GetValue(CalenderToDate)
                CriteriaExpressionRow._Operator = FilterOperator.OperatorLessThanOrEquals ' "<="
                CriteriaExpressionRow.Expression2DisplayValues = "To " & GetFormattedDateValues(GetValue(CalenderToDate))
            ElseIf optToPeriod.Checked = True Then
                CriteriaExpressionRow.Expression2 = getAgoAheadDate(txtToPeriodNumber.Text, cmbToAgoAhead.SelectedIndex, cmbToPeriod.SelectedIndex).ToString()
                CriteriaExpressionRow._Operator = FilterOperator.OperatorLessThanOrEquals ' "<="
                CriteriaExpressionRow.Expression2DisplayValues = "To " & txtToPeriodNumber.Text & " " & Convert.ToString(cmbToPeriod.SelectedItem) & " " & Convert.ToString(cmbToAgoAhead.SelectedItem)
            End If

        ElseIf optBetweenTop.Checked Then
            If optBetweenDates.Checked = True Then
                ' A null calendar gives Nothing from GetValue, so that side of the comma is empty.
                CriteriaExpressionRow.Expression2 = GetValue(CalenderBetweenTimeFrom) & "," & GetValue(CalenderBetweenTimeTo)
                CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween ' "Between"
                CriteriaExpressionRow.Expression2DisplayValues = "Between " & GetFormattedDateValues(GetValue(CalenderBetweenTimeFrom)) & " AND " & GetFormattedDateValues(GetValue(CalenderBetweenTimeTo))
                CriteriaExpressionRow.BetweenFlag = 1
            ElseIf optBetweenPeriods.Checked = True Then
                ' Both ends are resolved separately and joined with a comma, in the same shape as
                ' Between dates.
                CriteriaExpressionRow.Expression2 = getAgoAheadDate(txtBetweenPeriodFrom.Text, cmbBetweenAgoAheadFrom.SelectedIndex, cmbBetweenPeriodFrom.SelectedIndex).ToString() & "," & getAgoAheadDate(txtBetweenPeriodTo.Text, cmbBetweenAgoAheadTo.SelectedIndex, cmbBetweenPeriodTo.SelectedIndex).ToString()
                CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween ' "Between"
                ' Gives eight space-separated tokens, with "AND" at index 4, which the load side
                ' reads at indexes 1 to 3 and 5 to 7.
                CriteriaExpressionRow.Expression2DisplayValues = "Between " & txtBetweenPeriodFrom.Text & " " & Convert.ToString(cmbBetweenPeriodFrom.SelectedItem) & " " & Convert.ToString(cmbBetweenAgoAheadFrom.SelectedItem) & " " & "AND " & txtBetweenPeriodTo.Text & " " & Convert.ToString(cmbBetweenPeriodTo.SelectedItem) & " " & Convert.ToString(cmbBetweenAgoAheadTo.SelectedItem)
                CriteriaExpressionRow.BetweenFlag = 2
            Else
                ' The second bound becomes the end of the same day only when the converter's
                ' string contains that exact midnight text. Otherwise both bounds are identical.
                CriteriaExpressionRow.Expression2 = GetValue(CalendarBetweenInDay) & "," & GetValue(CalendarBetweenInDay).Replace("00:00:00.0000000", "23:59:59.9999")
                CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween ' "Between"
                CriteriaExpressionRow.Expression2DisplayValues = "In Day " & GetFormattedDateValues(GetValue(CalendarBetweenInDay))
                CriteriaExpressionRow.BetweenFlag = 3
            End If
        ElseIf optEqualsTop.Checked Then
            If optEqualsDate.Checked = True Then
                CriteriaExpressionRow.Expression2 = GetValue(CalendeEqualsDate)
                CriteriaExpressionRow._Operator = FilterOperator.OperatorEquals ' "="
                CriteriaExpressionRow.Expression2DisplayValues = "Equals " & GetFormattedDateValues(GetValue(CalendeEqualsDate))
            ElseIf optEqualsPeriods.Checked = True Then
                CriteriaExpressionRow.Expression2 = getAgoAheadDate(txtEqualsPeriodNumber.Text, cmbEqualsAgoAhead.SelectedIndex, cmbEqualsPeriods.SelectedIndex).ToString()
                CriteriaExpressionRow._Operator = FilterOperator.OperatorEquals ' "="
                CriteriaExpressionRow.Expression2DisplayValues = "Equals " & txtEqualsPeriodNumber.Text & " " & Convert.ToString(cmbEqualsPeriods.SelectedItem) & " " & Convert.ToString(cmbEqualsAgoAhead.SelectedItem)
            ElseIf optEqualsDuring.Checked = True Then
                ' Same day range as In Day, but the "During the Day" prefix is how the load side
                ' sends this back to the Equals panel.
                CriteriaExpressionRow.Expression2 = GetValue(calenderDuringDateTime) & "," & GetValue(calenderDuringDateTime).Replace("00:00:00.0000000", "23:59:59.9999")
                CriteriaExpressionRow._Operator = FilterOperator.OperatorBetween ' "Between"
                CriteriaExpressionRow.Expression2DisplayValues = "During the Day " & GetFormattedDateValues(GetValue(calenderDuringDateTime))
            Else
                ' Equals with none of its three sub-options checked is saved as Is Blank, and
                ' Expression2 is left as it was.
                CriteriaExpressionRow._Operator = FilterOperator.OperatorIsBlank
                CriteriaExpressionRow.Expression2DisplayValues = "Is Blank"
            End If


        End If

        If chkAdditionalTime.Checked = True Then
            ' TimeOfDay prints as hh:mm:ss, so the display gains a segment such as ",Time Between
            ' 08:30:00 AND 17:00:00".
            CriteriaExpressionRow.AdditionalExpression1 = CalenderAdditionTimeFrom.Value.TimeOfDay.ToString() & "," & CalenderAdditionTimeTo.Value.TimeOfDay.ToString()
            CriteriaExpressionRow.Expression2DisplayValues += ",Time Between " & CriteriaExpressionRow.AdditionalExpression1.Replace(",", " AND ")

        Else
            CriteriaExpressionRow.AdditionalExpression1 = Nothing

        End If

        ' The weekday/month filter is cleared when unchecked and fully rebuilt when checked.
        If chkAdditionalPeriods.Checked = False Then
            CriteriaExpressionRow.AdditionalExpression2 = Nothing
        End If
        If chkAdditionalPeriods.Checked = True Then

            Dim listOfAdditionalExpressionValuesNumerical As New List(Of String)
            Dim listOfAdditionalExpressionDisplayValues As New List(Of String)
            ' Only checked items contribute. Each one adds a number to the stored list and a short
            ' name to the display list.
            For Each Criteria As Object In chkBoxAdditionalValues.CheckedItems


                If cmbAdditional.SelectedIndex = 1 Then
                    ' The month number is found by parsing a built date such as "01-March-2011",
                    ' which gives 3. Both MonthName and Convert.ToDateTime use the current
                    ' culture, so the item names parse back.
                    listOfAdditionalExpressionValuesNumerical.Add(Convert.ToDateTime("01-" & Criteria.ToString & "-2011").Month.ToString())

                    ' The first three letters of the month name serve as its short display form.
                    listOfAdditionalExpressionDisplayValues.Add(Criteria.ToString.Substring(0, 3))
                Else
                    ' Weekdays are numbered 1 for Sunday through 7 for Saturday, matching the
                    ' 1-based indexes used when loading.
                    Select Case Criteria.ToString
                        Case "Sunday"
                            listOfAdditionalExpressionValuesNumerical.Add("1")
                            listOfAdditionalExpressionDisplayValues.Add("Sun")
                        Case "Monday"
                            listOfAdditionalExpressionValuesNumerical.Add("2")
                            listOfAdditionalExpressionDisplayValues.Add("Mon")
                        Case "Tuesday"
                            listOfAdditionalExpressionValuesNumerical.Add("3")
                            listOfAdditionalExpressionDisplayValues.Add("Tue")
                        Case "Wednesday"
                            listOfAdditionalExpressionValuesNumerical.Add("4")
                            listOfAdditionalExpressionDisplayValues.Add("Wed")
                        Case "Thursday"
                            listOfAdditionalExpressionValuesNumerical.Add("5")
                            listOfAdditionalExpressionDisplayValues.Add("Thu")
                        Case "Friday"
                            listOfAdditionalExpressionValuesNumerical.Add("6")
                            listOfAdditionalExpressionDisplayValues.Add("Fri")
                        Case "Saturday"
                            listOfAdditionalExpressionValuesNumerical.Add("7")
                            listOfAdditionalExpressionDisplayValues.Add("Sat")
                    End Select

                End If


            Next
            ' Short names are joined with a backslash-comma, unlike the bare commas placed before
            ' the ",Time Between" and ",For" segments.
            Dim sfd As New Text.StringBuilder
            Dim IsFirst As Boolean = True
            For Each s As String In listOfAdditionalExpressionDisplayValues
                If IsFirst = False Then
                    sfd.Append("\,")
                End If
                sfd.Append(s)
                IsFirst = False
            Next

            ' Stored as the list kind digit followed by the bracketed numbers. The load side reads
            ' the first character to choose weekdays or months.
            CriteriaExpressionRow.AdditionalExpression2 = cmbAdditional.SelectedIndex.ToString() & "[" & CCCStringEscapingLibrary.ConcatenateString(listOfAdditionalExpressionValuesNumerical.ToArray()) & "]"

            ' The ",For" segment is added only when at least one item is checked. The stored
            ' expression is written even when the list is empty.
            If listOfAdditionalExpressionDisplayValues.Count > 0 Then
                CriteriaExpressionRow.Expression2DisplayValues += ",For " & sfd.ToString()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Turns a count, a direction index (0 means ago, 1 means ahead) and a unit index (0 days, 1
    ''' weeks, 2 months) into a date string based on today at midnight. Ago counts are made
    ''' negative.
    ''' </summary>
    Private Function getAgoAheadDate(ByVal periodNumber As String, ByVal AgoAheadIndex As Integer, ByVal period As Integer) As String
        Dim dateVal As String = String.Empty
        ' With no count or no unit selected, a placeholder such as "0:1:-1" is returned instead of
        ' a date.
        If CCCBlankLibrary.IsBlank(periodNumber) OrElse period = -1 Then
            dateVal = "0" & ":" & AgoAheadIndex.ToString() & ":" & period.ToString()
        Else
            ' IIf evaluates both arms, so Integer.Parse runs even for ahead. Removing "-" before
            ' adding one makes "5" and "-5" both give -5 for ago.
            Dim i As Integer = IIf(AgoAheadIndex = 0, Integer.Parse("-" + periodNumber.Replace("-", "")), periodNumber)
            ' Weeks are added as 7 days each and months through AddMonths. Any other unit index
            ' leaves String.Empty.
            Select Case period
                Case 0
                    dateVal = Now.Date.AddDays(i).ToString("dd/MMM/yyyy HH:mm:ss")
                Case 1
                    dateVal = Now.Date.AddDays(i * 7).ToString("dd/MMM/yyyy HH:mm:ss")
                Case 2
                    dateVal = Now.Date.AddMonths(i).ToString("dd/MMM/yyyy HH:mm:ss")
            End Select

        End If
        Return dateVal
    End Function

    ''' <summary>
    ''' A calendar marked as a null date gives Nothing. Otherwise the value is converted to its
    ''' string form for storage.
    ''' </summary>
    Private Function GetValue(ByVal DateControl As CCCCalendarCombo) As String
        If DateControl.IsNullDate = True Then
            Return Nothing
        End If
        Return FENSALIXDataTypeConverter.Convert(Of String)(DateControl.Value)
    End Function
    ''' <summary>
    ''' Maps Options to a display format. DateAndTime variants get DateTime and the TimeOnly
    ''' variants get Time. A Nothing value leaves the picker's format unchanged.
    ''' </summary>
    Private Sub SetDatePickerOptions(ByVal Picker As CCCCalendarCombo, ByVal Options As Nullable(Of VallaDor.DateTimeOptions))
        With Picker
            .MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.WhileEditing

            If Options IsNot Nothing Then

                Select Case Options.Value
                    Case VallaDor.DateTimeOptions.DateAndTime, VallaDor.DateTimeOptions.DateAndTimeWithSeconds, VallaDor.DateTimeOptions.DateAndTimeWithSeconds
                        .DateFormat = Janus.Windows.CalendarCombo.DateFormat.DateTime
                    Case VallaDor.DateTimeOptions.TimeOnly, VallaDor.DateTimeOptions.TimeOnlyWithSeconds, VallaDor.DateTimeOptions.TimeOnlyWithSeconds
                        .DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
                    ' Date-only and any other option remove everything tied to time of day: the
                    ' time panel and the During option are hidden, and the periods panel moves up
                    ' into a shorter group box.
                    Case Else
                        .DateFormat = Janus.Windows.CalendarCombo.DateFormat.Short
                        pnlAdditionalTime.Visible = False
                        pnlAdditionalPeriods.Location = New System.Drawing.Point(pnlAdditionalPeriods.Location.X, 12)
                        CccGroupBox3.Height = 94
                        optEqualsDuring.Visible = False
                        calenderDuringDateTime.Visible = False
                End Select
            End If

        End With
    End Sub

    Private Sub SetButtons()

    End Sub

    Private Sub CccGroupBox1_BindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CccGroupBox1.BindableValueChanged
        SetButtons()
    End Sub

    Protected Overrides Sub SetControlPositions(ByVal ClientAreaBottom As Integer)
        MyBase.SetControlPositions(ClientAreaBottom)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFromPeriod.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the option being unchecked too, so only the newly checked option
    ''' acts. Any name not in the list falls back to the Equals panel.
    ''' </summary>
    Private Sub optFromTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFromTop.CheckedChanged, optToTop.CheckedChanged, optBetweenTop.CheckedChanged, optEqualsTop.CheckedChanged
        If DirectCast(sender, CCCRadioButton).Checked = True Then
            Select Case DirectCast(sender, CCCRadioButton).Name.ToUpper()
                Case "OPTFROMTOP"
                    DisplayPanels(1)
                Case "OPTTOTOP"
                    DisplayPanels(2)
                Case "OPTBETWEENTOP"
                    DisplayPanels(3)
                Case "OPTEQUALSTOP"
                    DisplayPanels(4)
                Case Else
                    DisplayPanels(4)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Ids 1 to 4 show the From, To, Between and Equals panels one at a time. Any other id leaves
    ''' visibility unchanged but still goes through ifNotCheckedBefore.
    ''' </summary>
    Public Sub DisplayPanels(ByVal pnlId As Short)
        Select Case pnlId
            Case 1
                pnlFrom.Visible = True
                pnlTo.Visible = False
                pnlBetween.Visible = False
                pnlEquals.Visible = False
            Case 2
                pnlFrom.Visible = False
                pnlTo.Visible = True
                pnlBetween.Visible = False
                pnlEquals.Visible = False
            Case 3
                pnlFrom.Visible = False
                pnlTo.Visible = False
                pnlBetween.Visible = True
                pnlEquals.Visible = False
            Case 4
                pnlFrom.Visible = False
                pnlTo.Visible = False
                pnlBetween.Visible = False
                pnlEquals.Visible = True
        End Select
        ifNotCheckedBefore(pnlId)
    End Sub
    ''' <summary>
    ''' Makes sure the panel just shown has a checked sub-option. It counts only radio buttons that
    ''' sit directly in the panel and picks the panel's date option when none is checked.
    ''' </summary>
    Public Sub ifNotCheckedBefore(ByVal pnlId As Short)
        Select Case pnlId
            Case 1
                If pnlFrom.Controls.OfType(Of CCCRadioButton).Count(Function(ByVal r As CCCRadioButton) r.Checked = True) = 0 Then
                    optFromDate.Checked = True
                End If
            Case 2
                If pnlTo.Controls.OfType(Of CCCRadioButton).Count(Function(ByVal r As CCCRadioButton) r.Checked = True) = 0 Then
                    optToDate.Checked = True
                End If
            Case 3
                If pnlBetween.Controls.OfType(Of CCCRadioButton).Count(Function(ByVal r As CCCRadioButton) r.Checked = True) = 0 Then
                    optBetweenDates.Checked = True
                End If
            Case 4
                If pnlEquals.Controls.OfType(Of CCCRadioButton).Count(Function(ByVal r As CCCRadioButton) r.Checked = True) = 0 Then
                    optEqualsDate.Checked = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Switching between weekdays and months rebuilds the list, which drops any checked items.
    ''' </summary>
    Private Sub optAdditional_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAdditional.SelectedIndexChanged
        AddComboItems(cmbAdditional.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Index 0 fills the seven weekdays from Sunday and index 1 fills the twelve months from
    ''' MonthName. Item position plus one is the number that gets stored.
    ''' </summary>
    Private Sub AddComboItems(ByVal selIndex As Integer)
        Select Case selIndex
            Case 0
                chkBoxAdditionalValues.Items.Clear()
                chkBoxAdditionalValues.Items.Add("Sunday")
                chkBoxAdditionalValues.Items.Add("Monday")
                chkBoxAdditionalValues.Items.Add("Tuesday")
                chkBoxAdditionalValues.Items.Add("Wednesday")
                chkBoxAdditionalValues.Items.Add("Thursday")
                chkBoxAdditionalValues.Items.Add("Friday")
                chkBoxAdditionalValues.Items.Add("Saturday")

            Case 1
                chkBoxAdditionalValues.Items.Clear()
                For x As Short = 1 To 12
                    chkBoxAdditionalValues.Items.Add(MonthName(x, False))

                Next
        End Select
    End Sub
    ''' <summary>
    ''' Sets the default period unit (days) and direction for every picker, and disables the
    ''' additional inputs until their checkboxes are ticked.
    ''' </summary>
    Private Sub CCCCriteriaFormForDatesNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Periods and ago ahead values setting

        cmbFromAgoAhead.SelectedIndex = 0
        cmbToAgoAhead.SelectedIndex = 0
        cmbBetweenAgoAheadFrom.SelectedIndex = 0
        cmbBetweenAgoAheadTo.SelectedIndex = 0
        CalenderAdditionTimeFrom.Enabled = False
        CalenderAdditionTimeTo.Enabled = False
        cmbAdditional.Enabled = False
        chkBoxAdditionalValues.Enabled = False

        cmbFromPeriod.SelectedIndex = 0
        cmbToPeriod.SelectedIndex = 0
        cmbBetweenPeriodFrom.SelectedIndex = 0
        cmbBetweenPeriodTo.SelectedIndex = 0
        cmbEqualsPeriods.SelectedIndex = 0

        'Settting Combies
        cmbBetweenAgoAheadFrom.SelectedIndex = 0
        ' The Between "to" end and the To option default to Ahead, while From, the Between "from"
        ' end and Equals default to Ago.
        cmbBetweenAgoAheadTo.SelectedIndex = 1
        cmbFromAgoAhead.SelectedIndex = 0
        cmbToAgoAhead.SelectedIndex = 1
        cmbEqualsAgoAhead.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Each sub-option's Tag plus "c" names the tag of the inputs it owns. Only the newly checked
    ''' option acts.
    ''' </summary>
    Private Sub optBetweenDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBetweenDates.CheckedChanged, optFromPeriod.CheckedChanged, optToDate.CheckedChanged, optToPeriod.CheckedChanged, optBetweenInDay.CheckedChanged, optBetweenPeriods.CheckedChanged, optEqualsDate.CheckedChanged, optEqualsPeriods.CheckedChanged, optEqualsDuring.CheckedChanged, optFromDate.CheckedChanged, optBlank.CheckedChanged
        If DirectCast(sender, CCCRadioButton).Checked = True Then

            If DirectCast(sender, CCCRadioButton).Tag Is Nothing = False Then
                EnableDisable(DirectCast(sender, CCCRadioButton).Tag.ToString() & "c")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Example: a tagId of "2c" enables controls tagged "2c" in each visible panel of CccGroupBox1
    ''' and disables the other controls there whose tag ends in "c". Untagged controls and hidden
    ''' panels are left alone.
    ''' </summary>
    Private Sub EnableDisable(ByVal tagId As String)
        For Each Ctrl As Control In CccGroupBox1.Controls
            If TypeOf (Ctrl) Is Panel AndAlso CType(Ctrl, Panel).Visible = True Then
                For Each Cntrl As Control In Ctrl.Controls
                    If Cntrl.Tag Is Nothing = False AndAlso Cntrl.Tag.ToString() = tagId Then
                        Cntrl.Enabled = True
                    ElseIf Cntrl.Tag Is Nothing = False AndAlso Cntrl.Tag.ToString.EndsWith("c") Then
                        Cntrl.Enabled = False
                    End If

                Next


            End If
        Next

    End Sub
    ''' <summary>
    ''' Unit words map to 0 for days, 1 for weeks and 2 for months. Any other word falls through to
    ''' the Integer default of 0.
    ''' </summary>
    Private Function GetPeriodIndex(ByVal PeriodName As String) As Integer
        Select Case PeriodName.Trim.ToUpper()
            Case "DAYS"
                Return 0
            Case "WEEKS"
                Return 1
            Case "MONTHS"
                Return 2
        End Select
    End Function
    ''' <summary>
    ''' Any text containing "AGO", such as "Ago,Time", gives 0. Everything else counts as ahead and
    ''' gives 1.
    ''' </summary>
    Private Function GetAgoAheadIndex(ByVal Value As String) As Integer
        Return IIf(Value.Trim.ToUpper.Contains("AGO"), 0, 1)
    End Function

    ''' <summary>
    ''' Both checkboxes share this handler, so each change re-syncs the time pickers and the
    ''' weekday/month controls together.
    ''' </summary>
    Private Sub chkAdditionalTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdditionalTime.CheckedChanged, chkAdditionalPeriods.CheckedChanged
        CalenderAdditionTimeFrom.Enabled = chkAdditionalTime.Checked
        CalenderAdditionTimeTo.Enabled = chkAdditionalTime.Checked
        cmbAdditional.Enabled = chkAdditionalPeriods.Checked
        chkBoxAdditionalValues.Enabled = chkAdditionalPeriods.Checked
    End Sub

    ''' <summary>
    ''' Lets through backspace (code 8) and the digits 0 to 9 (codes 48 to 57), and swallows any
    ''' other key.
    ''' </summary>
    Private Sub txtBetweenPeriodFrom_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If (Asc(e.KeyChar) <> 8) Then
            If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) Then

                e.Handled = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Formats a stored date string for the display text. The column's format is used first, and if
    ''' it is empty the row's custom criteria type gives a dd/MM/yyyy based pattern with minutes or
    ''' seconds as needed.
    ''' </summary>
    Private Function GetFormattedDateValues(ByVal dVal As String) As String
        Dim DateVal As Date = FENSALIXDataTypeConverter.Convert(Of Date)(dVal)
        Dim format As String = CCCFieldLibrary.GetFormat(ReportUserViews.GetAvailableColumn(CriteriaExpressionRow))


        If Len(format) = 0 AndAlso CriteriaExpressionRow Is Nothing = False Then
            If CriteriaExpressionRow.CustomCriteriaType Is Nothing = False Then
                If CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.Date Then
                    format = "dd/MM/yyyy"

                ElseIf CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.DateTime Then
                    format = "dd/MM/yyyy HH:mm"
                ElseIf CriteriaExpressionRow.CustomCriteriaType = CustomCriteriaDataType.DateTimeSeconds Then
                    format = "dd/MM/yyyy HH:mm:ss"
                End If
            End If

        End If

        ' If no format was found, the empty format string gives .NET's general date-time format.
        Return DateVal.ToString(format)

    End Function

    Private Sub CalenderToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalenderToDate.ValueChanged
        ' Copies the To date into the Between "to" calendar so that switching to Between starts
        ' from the same value.
        CalenderBetweenTimeTo.Value = CalenderToDate.Value
        CalenderBetweenTimeTo.IsNullDate = False
    End Sub

    Private Sub CalenderFromDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalenderFromDate.ValueChanged
        ' Copies the From date into the Between "from" calendar in the same way.
        CalenderBetweenTimeFrom.Value = CalenderFromDate.Value
        CalenderBetweenTimeFrom.IsNullDate = False
    End Sub

    Private Sub txtEqualsPeriodNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEqualsPeriodNumber.TextChanged, txtToPeriodNumber.TextChanged, txtBetweenPeriodTo.TextChanged, txtBetweenPeriodFrom.TextChanged, txtFromPeriodNumber.TextChanged
        ' Keeps the period counts from showing -1 by putting 0 in its place.
        If TryCast(sender, CCCIntegerUpDown).Text = "-1" Then
            TryCast(sender, CCCIntegerUpDown).Text = "0"

        End If
    End Sub

End Class
