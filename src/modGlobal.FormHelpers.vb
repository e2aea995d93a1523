' Helpers of modGlobal shared by the forms: dates and numbers, combo boxes, grids, menus and
' form layouts, batches and reuse values, messages, printing and the PO quick view.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Partial Public Module modGlobal

#Region " Dates And Times"

    ''' <summary>
    ''' True for an empty date: Nothing, DBNull, a blank or unreadable string, Date.MinValue or the
    ''' date pickers' ZERO_DATE.
    ''' </summary>
    Friend Function isZeroDate(ByVal theDate As Object) As Boolean
        If theDate Is Nothing OrElse TypeOf theDate Is DBNull Then Return True
        Dim d As Date
        If TypeOf theDate Is Date Then
            d = CDate(theDate)
        Else
            Dim s As String = Trim(theDate.ToString)
            If s = "" OrElse s.Trim("0"c, "/"c, "-"c, " "c) = "" Then Return True
            If IsDate(s) Then
                d = CDate(s)
            Else
                d = getDateFromCCYYMMDDString(s)
            End If
        End If
        Return d = Date.MinValue OrElse d = TELTANORDateTimePicker2.ZERO_DATE OrElse d.Year <= 1900
    End Function

    ''' <summary>The date as MM/dd/yyyy; "" for a zero date.</summary>
    Friend Function FormatTELTANORDateString(ByVal theDate As Object) As String
        If isZeroDate(theDate) Then Return ""
        Dim d As Date
        If TypeOf theDate Is Date Then
            d = CDate(theDate)
        ElseIf IsDate(theDate.ToString.Trim) Then
            d = CDate(theDate.ToString.Trim)
        Else
            d = getDateFromCCYYMMDDString(theDate.ToString)
        End If
        Return d.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A CCYYMMDD string as a date; blank, zero or invalid gives the zero date.</summary>
    Friend Function getDateFromCCYYMMDDString(ByVal strDate As String) As Date
        Dim s As String = Trim(strDate)
        Dim d As Date
        If s.Length >= 8 AndAlso Date.TryParseExact(s.Substring(0, 8), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return TELTANORDateTimePicker2.ZERO_DATE
    End Function

    ''' <summary>The date as CCYYMMDD; "00000000" for a zero date.</summary>
    Friend Function getCCYYMMDDStringFromDate(ByVal theDate As Date) As String
        If isZeroDate(theDate) Then Return "00000000"
        Return theDate.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The date as MM/dd/yyyy; ten spaces for a zero date.</summary>
    Friend Function getMMDDYYYYDateFromDate(ByVal theDate As Date) As String
        If isZeroDate(theDate) Then Return Space(10)
        Return theDate.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date string as saved by the search panels (MM/dd/yyyy or CCYYMMDD); "" gives the zero date.</summary>
    Friend Function getDateFromDateString(ByVal strDate As String) As Date
        Dim s As String = Trim(strDate)
        If s = "" Then Return TELTANORDateTimePicker2.ZERO_DATE
        Dim d As Date
        If Date.TryParseExact(s, New String() {"MM/dd/yyyy", "M/d/yyyy", "MM/dd/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        If s.Length = 8 AndAlso IsNumeric(s) Then Return getDateFromCCYYMMDDString(s)
        If IsDate(s) Then Return CDate(s)
        Return TELTANORDateTimePicker2.ZERO_DATE
    End Function

    ''' <summary>The payment due date of a search row (CCYYMMDD) as MM/dd/yyyy, or "" when none.</summary>
    Friend Function getPaymentDueDate(ByVal strCCYYMMDD As String) As String
        Return FormatTELTANORDateString(getDateFromCCYYMMDDString(strCCYYMMDD))
    End Function

    ''' <summary>
    ''' A two-digit fiscal year as four digits: below 50 is 20xx, otherwise 19xx ("09" gives
    ''' "2009"). Longer values are returned trimmed.
    ''' </summary>
    Friend Function GetFullYear(ByVal strYear As String) As String
        Dim s As String = Trim(strYear)
        If s.Length >= 4 OrElse Not IsNumeric(s) Then Return s
        Dim yy As Integer = CInt(s) Mod 100
        If yy < 50 Then Return (2000 + yy).ToString
        Return (1900 + yy).ToString
    End Function

    ''' <summary>
    ''' True when the date falls in the fiscal year (July 1 of the year before to June 30 of the
    ''' year itself; "10" is 07/01/2009 - 06/30/2010).
    ''' </summary>
    Friend Function IsDateInFiscalYear(ByVal strFY As String, ByVal theDate As Date) As Boolean
        If Not IsNumeric(GetFullYear(strFY)) Then Return False
        Dim fy As Integer = CInt(GetFullYear(strFY))
        Dim fyStart As New Date(fy - 1, 7, 1)
        Dim fyEnd As New Date(fy, 6, 30)
        Return theDate.Date >= fyStart AndAlso theDate.Date <= fyEnd
    End Function

    ''' <summary>HP time (hhmmss, or hhmmsscc with hundredths) as hh:mm:ss.</summary>
    Friend Function MakeTime(ByVal hpTime As Integer) As String
        Return HPTimetoStrMulti(hpTime, "HH:mm:ss")
    End Function

    ''' <summary>HP time (hhmmss, or hhmmsscc with hundredths) formatted with a .NET time format.</summary>
    Friend Function HPTimetoStrMulti(ByVal hpTime As Integer, ByVal strFormat As String) As String
        Dim t As Integer = Math.Abs(hpTime)
        If t > 235959 Then t = t \ 100
        Dim hh As Integer = (t \ 10000) Mod 24
        Dim mm As Integer = (t \ 100) Mod 100
        Dim ss As Integer = t Mod 100
        If mm > 59 Then mm = 59
        If ss > 59 Then ss = 59
        Return New Date(2000, 1, 1, hh, mm, ss).ToString(strFormat, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A time as shown in the grids: an HP time number as hh:mm:ss, other text unchanged.</summary>
    Friend Function FormatTimeString(ByVal strTime As String) As String
        Dim s As String = Trim(strTime)
        If s <> "" AndAlso IsNumeric(s) Then Return HPTimetoStrMulti(CInt(s), "HH:mm:ss")
        Return s
    End Function

    ''' <summary>
    ''' Puts the software date into an entry date picker. Given a date, that date is used (a zero
    ''' date gives today). Given a fiscal year, today is used when it falls in that year and the
    ''' program does not force the date, otherwise the global software date.
    ''' </summary>
    Friend Sub UpdateSoftwareDate(ByVal qdp As TELTANORDateTimePicker2, ByVal fyOrDate As Object)
        If qdp Is Nothing Then Exit Sub
        Dim d As Date = Today
        If TypeOf fyOrDate Is Date Then
            If Not isZeroDate(fyOrDate) Then d = CDate(fyOrDate)
        Else
            Dim strFY As String = TELTANORClass.UserYear
            If fyOrDate IsNot Nothing AndAlso Trim(fyOrDate.ToString) <> "" Then strFY = fyOrDate.ToString
            If (_BCUPDTUserSec.ProgramOptionForceDate OrElse Not IsDateInFiscalYear(strFY, Today)) AndAlso Not isZeroDate(__GlobalSoftwareDate) Then
                d = __GlobalSoftwareDate
            End If
            ' A date outside the year takes that year's software date from the server.
            If Not IsDateInFiscalYear(strFY, d) AndAlso Not isZeroDate(GlobalServerCalls.GetSoftwareDate(strFY)) Then d = GlobalServerCalls.GetSoftwareDate(strFY)
        End If
        qdp.Value = d
    End Sub

    ''' <summary>Blanks every date picker on the form.</summary>
    Friend Sub ClearDatesOnForm(ByVal theForm As Form)
        For Each ctl As Object In getAllControlsOnForm(theForm)
            If TypeOf ctl Is TELTANORDateTimePicker2 Then CType(ctl, TELTANORDateTimePicker2).ClearDate()
        Next
    End Sub

    ''' <summary>Gives a date picker the focus and selects its text.</summary>
    Friend Sub FocusDate(ByVal qdp As TELTANORDateTimePicker2)
        If qdp Is Nothing Then Exit Sub
        Try
            qdp.Focus()
            If qdp.MaskedTB IsNot Nothing AndAlso qdp.MaskedTB.CanFocus Then
                qdp.MaskedTB.Focus()
                qdp.MaskedTB.SelectAll()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Numbers And Strings"

    ''' <summary>A number (or numeric text such as "$1,234.50") formatted with a .NET format.</summary>
    Friend Function FormatNumericString(ByVal value As Object, ByVal strFormat As String) As String
        Dim d As Decimal = 0D
        If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
            If TypeOf value Is String Then
                d = CDec(ExtractNumericAmountFromDollarAmount(CStr(value)))
            Else
                d = CDec(value)
            End If
        End If
        Return d.ToString(strFormat)
    End Function

    ''' <summary>
    ''' The amount in text such as "$1,234.50", "(12.00)" or "12.00-"; 0 when there is none.
    ''' </summary>
    Friend Function ExtractNumericAmountFromDollarAmount(ByVal strAmount As Object) As Double
        If strAmount Is Nothing OrElse TypeOf strAmount Is DBNull Then Return 0
        Dim s As String = strAmount.ToString.Trim
        Dim negative As Boolean = False
        If s.StartsWith("(") AndAlso s.EndsWith(")") Then
            negative = True
            s = s.Substring(1, s.Length - 2)
        End If
        If s.EndsWith("-") Then
            negative = True
            s = s.Substring(0, s.Length - 1)
        End If
        s = s.Replace("$", "").Replace(",", "").Replace("%", "").Trim
        Dim result As Double
        If Not Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result) Then Return 0
        If negative Then result = -Math.Abs(result)
        Return result
    End Function

    ''' <summary>
    ''' A number as fixed-width text with implied decimals and leading zeros, the way the server
    ''' records hold amounts ("12.5", 2, 9 gives "000001250"). A negative value keeps its sign in
    ''' front. Text that is not numeric counts as 0.
    ''' </summary>
    Friend Function GetFormattedNumericValue(ByVal value As String, ByVal decimals As Integer, ByVal totalLength As Integer) As String
        Dim d As Decimal = CDec(ExtractNumericAmountFromDollarAmount(value))
        Dim scaled As Decimal = Math.Round(Math.Abs(d) * CDec(10 ^ decimals), 0)
        Dim digits As String = scaled.ToString("0", Globalization.CultureInfo.InvariantCulture)
        If d < 0 Then Return "-" & digits.PadLeft(totalLength - 1, "0"c)
        Return digits.PadLeft(totalLength, "0"c)
    End Function

    ''' <summary>Cuts the string into pieces of the given size; the last piece may be shorter.</summary>
    Friend Function SplitStringIntoFixedSizeStringArray(ByVal theString As String, ByVal pieceSize As Integer) As String()
        If String.IsNullOrEmpty(theString) OrElse pieceSize <= 0 Then Return New String() {}
        Dim pieces As New List(Of String)
        For i As Integer = 0 To theString.Length - 1 Step pieceSize
            pieces.Add(theString.Substring(i, Math.Min(pieceSize, theString.Length - i)))
        Next
        Return pieces.ToArray
    End Function

    ''' <summary>"Y" or "N" for a Boolean; with blankForFalse, False gives " ".</summary>
    Friend Function BooleanToHPYesNo(ByVal value As Boolean, Optional ByVal blankForFalse As Boolean = False) As String
        If value Then Return "Y"
        If blankForFalse Then Return " "
        Return "N"
    End Function

    ''' <summary>The display name of a data form mode: Add, Change, Inspect, Search or the mode's name.</summary>
    Friend Function ModeString(ByVal theMode As DATA_FORM_MODE) As String
        ' A mode has many names and GetName gives any one of them, so the modes a form shows its record in are named here.
        Select Case theMode
            Case DATA_FORM_MODE.INSPECT_MODE : Return "Inspect"
            Case DATA_FORM_MODE.ADD_MODE : Return "Add"
            Case DATA_FORM_MODE.CHANGE_MODE : Return "Change"
        End Select
        Dim name As String = [Enum].GetName(GetType(DATA_FORM_MODE), theMode)
        If name Is Nothing Then Return ""
        Dim u As String = name.ToUpperInvariant
        If u.Contains("ADD") OrElse u.Contains("NEW") OrElse u.Contains("INSERT") OrElse u.Contains("CREATE") Then Return "Add"
        If u.Contains("CHANGE") OrElse u.Contains("CHNG") OrElse u.Contains("CHG") OrElse u.Contains("EDIT") OrElse u.Contains("UPDATE") OrElse u.Contains("MODIFY") Then Return "Change"
        If u.Contains("INSPECT") OrElse u.Contains("VIEW") OrElse u.Contains("READ") OrElse u.Contains("DISPLAY") OrElse u.Contains("BROWSE") OrElse u.Contains("INQUI") Then Return "Inspect"
        If u.Contains("SEARCH") OrElse u.Contains("FIND") OrElse u.Contains("QUERY") OrElse u.Contains("LOOKUP") Then Return "Search"
        Return ""
    End Function

    ''' <summary>
    ''' The text of one audit line: "XX last updated date at time by id. [Batch: n; Status: s]",
    ''' with " - ON HOLD" when the transaction is held.
    ''' </summary>
    Friend Function FormatAuditInfo(ByVal tnxType As String, ByVal auditDate As Date, ByVal auditTime As Integer, ByVal auditID As Object, ByVal batchNumber As Object, ByVal xDdStatus As String, ByVal isOnHold As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(tnxType & " last updated ")
        If isZeroDate(auditDate) Then
            sb.Append("<unknown date>")
        Else
            sb.Append(FormatTELTANORDateString(auditDate))
            sb.Append(" at " & MakeTime(auditTime))
        End If
        sb.Append(" by " & Trim(CStr(auditID)))
        If batchNumber IsNot Nothing AndAlso Trim(CStr(batchNumber)) <> "" Then
            sb.Append(".  [Batch: " & Trim(CStr(batchNumber)))
            If Trim(xDdStatus) <> "" Then sb.Append("; Due-date status: " & Trim(xDdStatus))
            sb.Append("]")
        End If
        If isOnHold Then sb.Append(" - ON HOLD")
        Return sb.ToString
    End Function

#End Region

#Region " Combo Boxes"

    ''' <summary>
    ''' Selects the first item after startIndex whose text equals the given text, or with
    ''' partialMatch starts with it ("0012" selects "0012 - Supplies"); the combo box's own
    ''' SelectItemByString rules. A blank text, or no match, clears the selection.
    ''' </summary>
    Friend Sub SelectItemByString(ByVal combo As TELTANORComboBox, ByVal text As String, Optional ByVal partialMatch As Boolean = True, Optional ByVal ignoreCase As Boolean = True, Optional ByVal startIndex As Integer = -1)
        If combo Is Nothing Then Exit Sub
        combo.SelectedIndex = FindItemByString(combo, text, partialMatch, ignoreCase, startIndex)
    End Sub

    ''' <summary>True when an item matches the text the way SelectItemByString matches it.</summary>
    Friend Function IsItemStringInCombo(ByVal combo As TELTANORComboBox, ByVal text As String, Optional ByVal partialMatch As Boolean = True, Optional ByVal ignoreCase As Boolean = True) As Boolean
        If combo Is Nothing Then Return False
        Return FindItemByString(combo, text, partialMatch, ignoreCase, -1) >= 0
    End Function

    Private Function FindItemByString(ByVal combo As TELTANORComboBox, ByVal text As String, ByVal partialMatch As Boolean, ByVal ignoreCase As Boolean, ByVal startIndex As Integer) As Integer
        Dim wanted As String = Trim(text)
        If wanted = "" Then Return -1
        Dim cmp As StringComparison = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        For i As Integer = Math.Max(0, startIndex + 1) To combo.Items.Count - 1
            Dim itemText As String = Trim(combo.GetItemText(combo.Items(i)))
            If String.Equals(itemText, wanted, cmp) OrElse (partialMatch AndAlso itemText.StartsWith(wanted, cmp)) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Selects the item whose tag equals the given tag (trimmed); none found clears the selection.</summary>
    Friend Sub SelectItemByTag(ByVal combo As TELTANORComboBox, ByVal tag As String)
        If combo Is Nothing Then Exit Sub
        Dim wanted As String = Trim(tag)
        For i As Integer = 0 To combo.Items.Count - 1
            Dim itemTag As Object = combo.ListItemTag(i)
            If itemTag IsNot Nothing AndAlso Trim(itemTag.ToString) = wanted Then
                combo.SelectedIndex = i
                Exit Sub
            End If
        Next
        combo.SelectedIndex = -1
    End Sub

    ''' <summary>The tag of the selected item, or Nothing when nothing is selected.</summary>
    Friend Function GetSelectedListItemTag(ByVal combo As TELTANORComboBox) As Object
        If combo Is Nothing OrElse combo.SelectedIndex < 0 Then Return Nothing
        Return combo.ListItemTag(combo.SelectedIndex)
    End Function

    ''' <summary>The tag of the selected item as text; "" when nothing is selected.</summary>
    Friend Function GetSelectedTELTANORListItemTag(ByVal combo As TELTANORComboBox) As Object
        Dim tag As Object = GetSelectedListItemTag(combo)
        If tag Is Nothing Then Return ""
        Return tag.ToString
    End Function

    ''' <summary>Widens the drop-down list to its longest item (never narrower than the box).</summary>
    Friend Sub SetDroppedWidth(ByVal combo As TELTANORComboBox, Optional ByVal includeScrollBar As Boolean = True)
        If combo Is Nothing Then Exit Sub
        Dim widest As Integer = combo.Width
        For Each item As Object In combo.Items
            Dim w As Integer = TextRenderer.MeasureText(item.ToString, combo.Font).Width + 8
            If w > widest Then widest = w
        Next
        If includeScrollBar AndAlso combo.Items.Count > combo.MaxDropDownItems Then widest += SystemInformation.VerticalScrollBarWidth
        combo.DropDownWidth = widest
    End Sub

    ''' <summary>Gives a combo box the focus, with its text selected.</summary>
    Friend Sub FocusComboBox(ByVal combo As TELTANORComboBox, Optional ByVal selectText As Boolean = True)
        If combo Is Nothing Then Exit Sub
        Try
            combo.Focus()
            If selectText Then combo.SelectAll()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills a fiscal year combo with the logon year and the years around it (four digits), the
    ''' logon year selected. withBlank adds an empty first item; withPrior and withNext add the
    ''' year before and after.
    ''' </summary>
    Friend Sub LoadFYCombobox(ByVal combo As TELTANORComboBox, Optional ByVal withBlank As Boolean = False, Optional ByVal withPrior As Boolean = True, Optional ByVal withNext As Boolean = True)
        If combo Is Nothing Then Exit Sub
        combo.Clear()
        If withBlank Then combo.AddItem(" ")
        Dim fy As Integer
        If Not Integer.TryParse(GetFullYear(TELTANORClass.UserYear), fy) Then fy = Today.Year
        If withPrior Then combo.AddItem((fy - 1).ToString)
        combo.AddItem(fy.ToString)
        If withNext Then combo.AddItem((fy + 1).ToString)
        SelectItemByString(combo, fy.ToString, False, True)
    End Sub

    ''' <summary>
    ''' Fills a district combo from the payroll (PERPAY) district master ("01 - Name", tag "01").
    ''' A blank item (blankText) or an all-districts item can come first; the logon district is
    ''' selected; lockToUserDistrict leaves only the logon district in the list.
    ''' </summary>
    Friend Sub LoadDistrictDropdownPERPAY(ByVal combo As TELTANORComboBox, Optional ByVal withBlank As Boolean = False, Optional ByVal withAll As Boolean = False, Optional ByVal blankText As String = " ", Optional ByVal selectUserDistrict As Boolean = True, Optional ByVal lockToUserDistrict As Boolean = False)
        Dim districts As New SortedDictionary(Of String, String)
        Try
            If EntryPoint._PERPAYDistrictsDictionary IsNot Nothing Then
                For Each kvp As KeyValuePair(Of String, IMasterfileRetriever) In EntryPoint._PERPAYDistrictsDictionary
                    Dim dist As TELTANORSystem.Databases.PERPAY.DISTRICT = TryCast(kvp.Value, TELTANORSystem.Databases.PERPAY.DISTRICT)
                    If dist Is Nothing Then Continue For
                    Dim no As String = TwoDigits(dist.No)
                    If Not districts.ContainsKey(no) Then districts.Add(no, no & " - " & Trim(dist.Name))
                Next
            End If
        Catch ex As Exception
        End Try
        If districts.Count = 0 Then districts = GetGLDSYSDistrictNames()
        FillDistrictCombo(combo, districts, withBlank, withAll, blankText, selectUserDistrict, lockToUserDistrict)
    End Sub

    ''' <summary>Fills a district combo from the general ledger (GLDSYS) district master, like LoadDistrictDropdownPERPAY.</summary>
    Friend Sub LoadDistrictDropdownGLDSYS(ByVal combo As TELTANORComboBox, Optional ByVal withBlank As Boolean = False, Optional ByVal withAll As Boolean = False, Optional ByVal blankText As String = " ", Optional ByVal selectUserDistrict As Boolean = True, Optional ByVal lockToUserDistrict As Boolean = False)
        FillDistrictCombo(combo, GetGLDSYSDistrictNames(), withBlank, withAll, blankText, selectUserDistrict, lockToUserDistrict)
    End Sub

    Private Function GetGLDSYSDistrictNames() As SortedDictionary(Of String, String)
        Dim districts As New SortedDictionary(Of String, String)
        Try
            If EntryPoint._GLDSYSDistrictsDictionary Is Nothing Then
                EntryPoint._GLDSYSDistrictsDictionary = GlobalServerCalls.GetGLDSYSDistrictsDictionary(EntryPoint._MySocketProxy)
            End If
            If EntryPoint._GLDSYSDistrictsDictionary IsNot Nothing Then
                For Each kvp As KeyValuePair(Of String, GlobalServerCalls.GLDSYSDistrict) In EntryPoint._GLDSYSDistrictsDictionary
                    Dim no As String = TwoDigits(kvp.Value.DistNo)
                    If Not districts.ContainsKey(no) Then districts.Add(no, no & " - " & Trim(CStr(kvp.Value.Value.Name)))
                Next
            End If
        Catch ex As Exception
        End Try
        Return districts
    End Function

    Private Sub FillDistrictCombo(ByVal combo As TELTANORComboBox, ByVal districts As SortedDictionary(Of String, String), ByVal withBlank As Boolean, ByVal withAll As Boolean, ByVal blankText As String, ByVal selectUserDistrict As Boolean, ByVal lockToUserDistrict As Boolean)
        If combo Is Nothing Then Exit Sub
        Dim userDi As String = TwoDigits(TELTANORClass.UserDiNo)
        combo.Clear()
        If withBlank AndAlso Not lockToUserDistrict Then combo.AddItem(blankText, "")
        If withAll AndAlso Not lockToUserDistrict Then combo.AddItem("All districts", "00")
        If Not districts.ContainsKey(userDi) Then districts.Add(userDi, userDi)
        For Each kvp As KeyValuePair(Of String, String) In districts
            If lockToUserDistrict AndAlso kvp.Key <> userDi Then Continue For
            combo.AddItem(kvp.Value, kvp.Key)
        Next
        If selectUserDistrict OrElse lockToUserDistrict Then SelectItemByTag(combo, userDi)
        SetDroppedWidth(combo, True)
    End Sub

#End Region

#Region " Grids"

    ''' <summary>The text of a grid cell (by index, or by column name when colIndex is -1); defaultValue when empty.</summary>
    Friend Function GetCellValue_String(ByVal grid As TELTANORGridNET, ByVal rowIndex As Integer, ByVal colIndex As Integer, Optional ByVal colName As String = "", Optional ByVal defaultValue As String = "") As String
        Try
            If grid Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= grid.Rows.Count Then Return defaultValue
            If colIndex < 0 Then
                If colName = "" OrElse Not grid.Columns.Contains(colName) Then Return defaultValue
                colIndex = grid.Columns(colName).Index
            End If
            Dim v As Object = grid.Rows(rowIndex).Cells(colIndex).Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return defaultValue
            Return v.ToString
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Width needed by a column header text (or by maxChars of the fill character, when larger),
    ''' plus padding on each side.
    ''' </summary>
    Friend Function GetGridColumnHeaderTextWidth(ByVal grid As TELTANORGridNET, ByVal headerText As String, ByVal colIndex As Integer, ByVal theFont As Font, Optional ByVal padding As Integer = 3, Optional ByVal fillChar As Char = "X"c) As Integer
        If grid Is Nothing Then Return 0
        Dim text As String = headerText
        If String.IsNullOrEmpty(text) AndAlso colIndex >= 0 AndAlso colIndex < grid.Columns.Count Then text = grid.Columns(colIndex).HeaderText
        If text Is Nothing Then text = ""
        If theFont Is Nothing Then theFont = grid.ColumnHeadersDefaultCellStyle.Font
        If theFont Is Nothing Then theFont = grid.Font
        Dim w As Integer = TextRenderer.MeasureText(text, theFont).Width
        Dim wFill As Integer = TextRenderer.MeasureText(New String(fillChar, Math.Max(1, padding)), theFont).Width
        Return w + wFill
    End Function

    ''' <summary>
    ''' Column headers take the alignment of their column's cells (numbers right, text left);
    ''' rightAlignedColumn (when not -1) is aligned right as well.
    ''' </summary>
    Friend Sub SetupGridColumnHeaderAlignments(ByVal grid As TELTANORGridNET, Optional ByVal rightAlignedColumn As Integer = -1)
        If grid Is Nothing Then Exit Sub
        For Each col As DataGridViewColumn In grid.Columns
            Select Case col.DefaultCellStyle.Alignment
                Case DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.BottomRight
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Case DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.BottomCenter
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case Else
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End Select
        Next
        If rightAlignedColumn >= 0 AndAlso rightAlignedColumn < grid.Columns.Count Then
            grid.Columns(rightAlignedColumn).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
    End Sub

    ''' <summary>Colours every cell of one grid row.</summary>
    Friend Sub ChangeAGridRowsBackColor(ByVal grid As TELTANORGridNET, ByVal rowIndex As Integer, ByVal backColor As Color)
        If grid Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= grid.Rows.Count Then Exit Sub
        grid.Rows(rowIndex).DefaultCellStyle.BackColor = backColor
        For Each cell As DataGridViewCell In grid.Rows(rowIndex).Cells
            cell.Style.BackColor = backColor
        Next
    End Sub

    ''' <summary>Draws the lookup (binoculars) icon on a grid's lookup-button cell.</summary>
    Friend Sub PaintBinocsOnGridCellLookupButton(ByVal grid As TELTANORGridNET, ByVal e As DataGridViewCellPaintingEventArgs, ByVal iconName As String)
        If e Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        e.Paint(e.CellBounds, DataGridViewPaintParts.All)
        Try
            Dim ico As Icon = TELTANORGlobal.GetTELTANORIcon(iconName)
            If ico IsNot Nothing Then
                Dim bmp As Bitmap = ico.ToBitmap
                Dim x As Integer = e.CellBounds.Left + (e.CellBounds.Width - bmp.Width) \ 2
                Dim y As Integer = e.CellBounds.Top + (e.CellBounds.Height - bmp.Height) \ 2
                e.Graphics.DrawImage(bmp, x, y)
            End If
        Catch ex As Exception
        End Try
        e.Handled = True
    End Sub

    ''' <summary>A grid that gets the focus shows its selection in the highlight colour.</summary>
    Friend Sub TELTANORGridEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim grid As DataGridView = TryCast(sender, DataGridView)
        If grid Is Nothing Then Exit Sub
        grid.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        grid.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    ''' <summary>A grid that loses the focus shows its selection in a quiet colour.</summary>
    Friend Sub TELTANORGridLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim grid As DataGridView = TryCast(sender, DataGridView)
        If grid Is Nothing Then Exit Sub
        grid.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveCaption
        grid.DefaultCellStyle.SelectionForeColor = SystemColors.InactiveCaptionText
    End Sub

    ''' <summary>Sorts the first table of a data set by one column (index), rows kept in the sorted order.</summary>
    Friend Sub SortDataSetTable(ByVal ds As DataSet, ByVal colIndex As Integer)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        Dim table As DataTable = ds.Tables(0)
        If colIndex < 0 OrElse colIndex >= table.Columns.Count Then Exit Sub
        Dim view As New DataView(table)
        view.Sort = "[" & table.Columns(colIndex).ColumnName & "] ASC"
        Dim sorted As DataTable = view.ToTable
        table.Rows.Clear()
        For Each row As DataRow In sorted.Rows
            table.ImportRow(row)
        Next
    End Sub

#End Region

#Region " Form Layout And Settings"

    ''' <summary>
    ''' Restores a form's bounds and a grid's column widths (and a second grid's, when given).
    ''' The bounds are "left,top,width,height"; bounds that are not on a screen are ignored.
    ''' </summary>
    Friend Sub SetupColumnsLocSize(ByVal theForm As Form, ByVal grid As TELTANORGridNET, ByVal columnWidths() As Integer, ByVal locSize As String, Optional ByVal grid2 As TELTANORGridNET = Nothing, Optional ByVal columnWidths2() As Integer = Nothing)
        SetupFormLocSize(theForm, locSize, False)
        ApplyColumnWidths(grid, columnWidths)
        ApplyColumnWidths(grid2, columnWidths2)
    End Sub

    ''' <summary>
    ''' Stores a grid's column widths (and a second grid's) and the form's bounds into the given
    ''' settings, then sends them so the next start finds them.
    ''' </summary>
    Friend Sub SaveColumnWidthsLocSize(ByVal theForm As Form, ByVal grid As TELTANORGridNET, ByRef columnWidths() As Integer, ByRef locSize As String, Optional ByVal grid2 As TELTANORGridNET = Nothing, Optional ByRef columnWidths2() As Integer = Nothing)
        If grid IsNot Nothing Then columnWidths = ReadColumnWidths(grid)
        If grid2 IsNot Nothing Then columnWidths2 = ReadColumnWidths(grid2)
        SaveFormLocSize(theForm, locSize)
    End Sub

    ''' <summary>
    ''' Places a form at the saved bounds "left,top,width,height". With locationOnly the size is
    ''' left as designed. Bounds off every screen, or blank, change nothing.
    ''' </summary>
    Friend Sub SetupFormLocSize(ByVal theForm As Form, ByVal locSize As String, Optional ByVal locationOnly As Boolean = False)
        If theForm Is Nothing OrElse String.IsNullOrEmpty(locSize) Then Exit Sub
        Dim parts() As String = locSize.Split(","c)
        If parts.Length < 2 Then Exit Sub
        Dim v(3) As Integer
        For i As Integer = 0 To Math.Min(3, parts.Length - 1)
            If Not Integer.TryParse(Trim(parts(i)), v(i)) Then Exit Sub
        Next
        If v(0) = 0 AndAlso v(1) = 0 AndAlso (locationOnly OrElse v(2) <= 0 OrElse v(3) <= 0) Then Exit Sub
        Dim bounds As New Rectangle(v(0), v(1), If(parts.Length >= 4 AndAlso Not locationOnly, v(2), theForm.Width), If(parts.Length >= 4 AndAlso Not locationOnly, v(3), theForm.Height))
        If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Exit Sub
        Dim visible As Boolean = False
        For Each scr As Screen In Screen.AllScreens
            If scr.WorkingArea.IntersectsWith(bounds) Then visible = True
        Next
        If Not visible Then Exit Sub
        If Not theForm.IsMdiChild Then theForm.StartPosition = FormStartPosition.Manual
        theForm.Location = bounds.Location
        If Not locationOnly Then theForm.Size = bounds.Size
    End Sub

    ''' <summary>Stores a form's bounds as "left,top,width,height" (only in the normal window state) and sends them.</summary>
    Friend Sub SaveFormLocSize(ByVal theForm As Form, ByRef locSize As String)
        If theForm IsNot Nothing AndAlso theForm.WindowState = FormWindowState.Normal Then
            locSize = theForm.Left.ToString & "," & theForm.Top.ToString & "," & theForm.Width.ToString & "," & theForm.Height.ToString
        End If
        FlushSettings()
    End Sub

    Private Function ReadColumnWidths(ByVal grid As DataGridView) As Integer()
        Dim widths(grid.Columns.Count - 1) As Integer
        For Each col As DataGridViewColumn In grid.Columns
            widths(col.Index) = col.Width
        Next
        Return widths
    End Function

    Private Sub ApplyColumnWidths(ByVal grid As DataGridView, ByVal widths() As Integer)
        If grid Is Nothing OrElse widths Is Nothing Then Exit Sub
        If widths.Length <> grid.Columns.Count Then Exit Sub
        For i As Integer = 0 To widths.Length - 1
            If widths(i) > 0 Then grid.Columns(i).Width = widths(i)
        Next
    End Sub

#End Region

#Region " Menus, Keys And Controls"

    ''' <summary>
    ''' SetupMenuAndButton with the menu icon found from the button's: "icoFIRST24" gives the menu
    ''' item "icoFIRST16" and the button "icoFIRST24". contextMenuItem (a menu-sized item) and
    ''' extraButton (a second tool-bar button), when given, get the same icons.
    ''' </summary>
    Friend Sub SetupMenuAndButtonAuto(ByVal menuItem As ToolStripItem, ByVal button As ToolStripItem, ByVal buttonIconName As String, Optional ByVal contextMenuItem As ToolStripItem = Nothing, Optional ByVal extraButton As ToolStripItem = Nothing)
        Dim menuIconName As String = buttonIconName
        If Not String.IsNullOrEmpty(buttonIconName) AndAlso buttonIconName.EndsWith("24") Then
            menuIconName = buttonIconName.Substring(0, buttonIconName.Length - 2) & "16"
        End If
        SetupMenuAndButton(menuItem, button, menuIconName, buttonIconName, contextMenuItem)
        If extraButton IsNot Nothing Then SetupMenuAndButton(Nothing, extraButton, menuIconName, buttonIconName, Nothing)
    End Sub

    ''' <summary>
    ''' Gives a menu item (and contextMenuItem) the menu icon and its tool-bar button the button
    ''' icon; a blank button icon name uses the menu's. A button without a tool tip takes the menu
    ''' item's text (ampersands removed).
    ''' </summary>
    Friend Sub SetupMenuAndButton(ByVal menuItem As ToolStripItem, ByVal button As ToolStripItem, ByVal menuIconName As String, Optional ByVal buttonIconName As String = "", Optional ByVal contextMenuItem As ToolStripItem = Nothing)
        If String.IsNullOrEmpty(buttonIconName) Then buttonIconName = menuIconName
        Dim menuImage As Image = GetIconImage(menuIconName)
        If menuImage IsNot Nothing Then
            If menuItem IsNot Nothing Then menuItem.Image = menuImage
            If contextMenuItem IsNot Nothing Then contextMenuItem.Image = menuImage
        End If
        If button IsNot Nothing Then
            Dim buttonImage As Image = GetIconImage(buttonIconName)
            If buttonImage IsNot Nothing Then button.Image = buttonImage
            If String.IsNullOrEmpty(button.ToolTipText) AndAlso menuItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(menuItem.Text) Then
                button.ToolTipText = menuItem.Text.Replace("&", "")
            End If
        End If
    End Sub

    Private Function GetIconImage(ByVal iconName As String) As Image
        If String.IsNullOrEmpty(iconName) Then Return Nothing
        Try
            Dim ico As Icon = TELTANORGlobal.GetTELTANORIcon(iconName)
            If ico IsNot Nothing Then Return ico.ToBitmap
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Private _WindowMenuItems As New Dictionary(Of Form, ToolStripMenuItem)

    ''' <summary>
    ''' Adds an open form to the main form's Window menu (caption, or the form's text when blank);
    ''' with remove, takes it off again. True when the menu changed.
    ''' </summary>
    Friend Function WindowMenu_Add(ByVal theForm As Form, ByVal caption As String, Optional ByVal remove As Boolean = False) As Boolean
        If theForm Is Nothing Then Return False
        If remove Then
            If Not _WindowMenuItems.ContainsKey(theForm) Then Return False
            Dim item As ToolStripMenuItem = _WindowMenuItems(theForm)
            If item.Owner IsNot Nothing Then item.Owner.Items.Remove(item)
            _WindowMenuItems.Remove(theForm)
            Return True
        End If
        If _WindowMenuItems.ContainsKey(theForm) Then Return False
        Dim newItem As New ToolStripMenuItem(If(String.IsNullOrEmpty(caption), theForm.Text, caption))
        AddHandler newItem.Click, Sub(s As Object, ev As EventArgs)
                                      If Not theForm.IsDisposed Then
                                          If theForm.WindowState = FormWindowState.Minimized Then theForm.WindowState = FormWindowState.Normal
                                          theForm.Activate()
                                      End If
                                  End Sub
        _WindowMenuItems.Add(theForm, newItem)
        Dim menu As ToolStripMenuItem = GetWindowMenu()
        If menu IsNot Nothing Then menu.DropDownItems.Add(newItem)
        Return True
    End Function

    Private Function GetWindowMenu() As ToolStripMenuItem
        Try
            If EntryPoint._mainForm Is Nothing OrElse EntryPoint._mainForm.MainMenuStrip Is Nothing Then Return Nothing
            For Each item As ToolStripItem In EntryPoint._mainForm.MainMenuStrip.Items
                If TypeOf item Is ToolStripMenuItem AndAlso item.Text.Replace("&", "") = "Window" Then Return CType(item, ToolStripMenuItem)
            Next
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>Every control on the form, nested ones included.</summary>
    Friend Function getAllControlsOnForm(ByVal theForm As Control) As ArrayList
        Return getAllControlsOnContainer(theForm, True)
    End Function

    ''' <summary>The controls of a container; with recursive also the controls inside them.</summary>
    Friend Function getAllControlsOnContainer(ByVal container As Control, Optional ByVal recursive As Boolean = True) As ArrayList
        Dim result As New ArrayList
        If container Is Nothing Then Return result
        For Each ctl As Control In container.Controls
            result.Add(ctl)
            If recursive AndAlso ctl.HasChildren Then result.AddRange(getAllControlsOnContainer(ctl, True))
        Next
        Return result
    End Function

    ''' <summary>Hooks the auto-tab of every text box on the form or control (see TELTANORTextBoxKeyUp).</summary>
    Friend Sub AddHandlersForTELTANORTextBoxKeyup(ByVal container As Control)
        For Each ctl As Object In getAllControlsOnContainer(container, True)
            If TypeOf ctl Is TextBoxBase Then
                RemoveHandler CType(ctl, Control).KeyUp, AddressOf TELTANORTextBoxKeyUp
                AddHandler CType(ctl, Control).KeyUp, AddressOf TELTANORTextBoxKeyUp
            End If
        Next
    End Sub

    ''' <summary>Unhooks what AddHandlersForTELTANORTextBoxKeyup hooked.</summary>
    Friend Sub RemoveHandlersForTELTANORTextBoxKeyup(ByVal container As Control)
        For Each ctl As Object In getAllControlsOnContainer(container, True)
            If TypeOf ctl Is TextBoxBase Then RemoveHandler CType(ctl, Control).KeyUp, AddressOf TELTANORTextBoxKeyUp
        Next
    End Sub

    ''' <summary>
    ''' With the auto-tab preference on, a text box that has just been filled to its maximum
    ''' length by a typed character moves the focus on to the next field.
    ''' </summary>
    Private Sub TELTANORTextBoxKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not __LocalSetting_AutoTabAtTheEndOfEntryFields Then Exit Sub
        Dim tb As TextBoxBase = TryCast(sender, TextBoxBase)
        If tb Is Nothing OrElse tb.Multiline OrElse tb.ReadOnly OrElse e.Control OrElse e.Alt Then Exit Sub
        If e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.ShiftKey OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End OrElse e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete Then Exit Sub
        If tb.MaxLength <= 0 OrElse tb.MaxLength >= 32767 OrElse tb.TextLength < tb.MaxLength OrElse tb.SelectionStart < tb.TextLength Then Exit Sub
        Dim parentForm As Form = tb.FindForm
        If parentForm IsNot Nothing Then parentForm.SelectNextControl(tb, True, True, True, True)
    End Sub

    ''' <summary>
    ''' The data forms' keyboard preferences (the form has KeyPreview on): Enter moves to the next
    ''' field, "/" to the previous one, "+" forward and shift "+" back. A key used this way is
    ''' suppressed; other keys, keys in grids and in multi-line boxes are left to the form ("*" for a
    ''' new row is the form's own, since only it knows how its grid adds a row).
    ''' </summary>
    Friend Sub HandleFormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim theForm As Form = TryCast(sender, Form)
        If theForm Is Nothing OrElse e Is Nothing OrElse e.Control OrElse e.Alt Then Exit Sub
        Dim active As Control = theForm.ActiveControl
        While TypeOf active Is ContainerControl AndAlso CType(active, ContainerControl).ActiveControl IsNot Nothing
            active = CType(active, ContainerControl).ActiveControl
        End While
        If active Is Nothing Then Exit Sub
        If TypeOf active Is TextBoxBase AndAlso CType(active, TextBoxBase).Multiline Then Exit Sub
        Dim grid As DataGridView = FindParentGrid(active)
        Dim forward As Boolean
        Select Case e.KeyCode
            Case Keys.Enter
                If Not __LocalSetting_UseEnterKeyToTabForward OrElse grid IsNot Nothing OrElse TypeOf active Is ButtonBase Then Exit Sub
                forward = True
            Case Keys.Divide, Keys.OemQuestion
                If e.Shift OrElse Not __LocalSetting_UseSlashToTabBackward OrElse grid IsNot Nothing Then Exit Sub
                forward = False
            Case Keys.Add, Keys.Oemplus
                If Not __LocalSetting_UsePlusShiftPlusToTabForwardBackward OrElse grid IsNot Nothing Then Exit Sub
                If e.KeyCode = Keys.Oemplus AndAlso Not e.Shift Then Exit Sub
                forward = Not (e.KeyCode = Keys.Add AndAlso e.Shift)
            Case Else
                Exit Sub
        End Select
        theForm.SelectNextControl(active, forward, True, True, True)
        e.SuppressKeyPress = True
        e.Handled = True
    End Sub

    Private Function FindParentGrid(ByVal ctl As Control) As DataGridView
        While ctl IsNot Nothing
            If TypeOf ctl Is DataGridView Then Return CType(ctl, DataGridView)
            ctl = ctl.Parent
        End While
        Return Nothing
    End Function

    ''' <summary>Colours the status strip's message panel: the warning colour, or the normal one.</summary>
    Friend Sub SetMessagePanelColor(ByVal ssManager As TELTANORStatusStripManager, Optional ByVal isWarning As Boolean = False)
        If ssManager Is Nothing OrElse ssManager.MessagePanel Is Nothing Then Exit Sub
        If isWarning Then
            ssManager.MessagePanel.BackColor = _StatusMessageWarningColor
        Else
            ssManager.MessagePanel.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>The bitmap turned by the given number of degrees about its centre.</summary>
    Friend Function RotateBitmap(ByVal bmp As Bitmap, ByVal degrees As Integer) As Image
        If bmp Is Nothing Then Return Nothing
        Dim result As New Bitmap(bmp.Width, bmp.Height)
        Using g As Graphics = Graphics.FromImage(result)
            g.TranslateTransform(bmp.Width / 2.0F, bmp.Height / 2.0F)
            g.RotateTransform(degrees)
            g.TranslateTransform(-bmp.Width / 2.0F, -bmp.Height / 2.0F)
            g.DrawImage(bmp, 0, 0, bmp.Width, bmp.Height)
        End Using
        Return result
    End Function

    ''' <summary>Prints an image of the form.</summary>
    Friend Sub PrintForm(ByVal theForm As Form)
        If theForm Is Nothing Then Exit Sub
        TELTANORFormPrinter.PrintForm(theForm, True, True)
    End Sub

#End Region

#Region " Confirmations"

    ''' <summary>Asks before closing a form with unsaved changes; True to close.</summary>
    Friend Function ConfirmClose(ByVal formDescription As String) As Boolean
        Return MsgBox("Changes made to this " & formDescription & " have not been saved." & vbCrLf & vbCrLf & "Close anyway and lose them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Close " & formDescription) = MsgBoxResult.Yes
    End Function

    ''' <summary>Asks before leaving a mode with unsaved changes; True to change the mode.</summary>
    Friend Function ConfirmChangeOfMode(ByVal currentMode As DATA_FORM_MODE, ByVal newMode As DATA_FORM_MODE) As Boolean
        Dim fromText As String = ModeString(currentMode)
        Dim toText As String = ModeString(newMode)
        Dim msg As String = "Changes made in " & If(fromText = "", "this", fromText) & " mode have not been saved."
        If toText <> "" Then msg &= vbCrLf & vbCrLf & "Switch to " & toText & " mode and lose them?" Else msg &= vbCrLf & vbCrLf & "Continue and lose them?"
        Return MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unsaved changes") = MsgBoxResult.Yes
    End Function

    ''' <summary>Asks before reloading a form with unsaved changes; True to reload.</summary>
    Friend Function ConfirmRefreshData(ByVal currentMode As DATA_FORM_MODE) As Boolean
        Dim modeText As String = ModeString(currentMode)
        Return MsgBox("Changes made in " & If(modeText = "", "this", modeText) & " mode have not been saved." & vbCrLf & vbCrLf & "Refresh the data and lose them?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Unsaved changes") = MsgBoxResult.Yes
    End Function

#End Region

#Region " Batches"

    ''' <summary>
    ''' Reads one batch of the logon district and year into _BatchData (number, description,
    ''' kind and status); when the server has no such batch _batchNo stays different from it.
    ''' </summary>
    Friend Sub GetBatchInfo(ByVal batchNumber As String, Optional ByVal strDiNo As String = "", Optional ByVal strYear As String = "")
        If String.IsNullOrEmpty(strDiNo) Then strDiNo = TELTANORClass.UserDiNo
        If String.IsNullOrEmpty(strYear) Then strYear = TELTANORClass.UserYear
        Dim batchNo As String = Trim(batchNumber)
        If IsNumeric(batchNo) Then batchNo = CInt(batchNo).ToString("0000")
        _BatchData._batchNo = ""
        _BatchData.strBatchDesc = ""
        _BatchData._batchType = ""
        _BatchData._batchOpen = ""
        _BatchData._batchStatus = BatchInfo.BatchStatus.UNKNOWN
        If batchNo = "" Then Exit Sub
        _BatchData.Search(TwoDigits(strDiNo) & TwoDigits(strYear) & batchNo.PadLeft(4, "0"c), "02", "01")
    End Sub

    ''' <summary>Reads every open batch of the logon district and year into _BatchData._SearchData.</summary>
    Friend Sub GetAllOpenBatches()
        _BatchData._SearchData = Nothing
        _BatchData._RecordCount = 0
        _BatchData.Search(TwoDigits(TELTANORClass.UserDiNo) & TwoDigits(TELTANORClass.UserYear), "02", "10")
    End Sub

    ''' <summary>
    ''' Fills a batch combo with the open batches of the logon district for the fiscal year
    ''' ("0012 - Description", tag = the batch's BatchMetaData). 9xxx batches are left out unless
    ''' canUse9xxx. Without batching the combo stays empty. currentBatch, when given, is selected.
    ''' </summary>
    Friend Sub PopulateBatchesDropDown(ByVal combo As TELTANORComboBox, ByVal batchEnv As GlobalServerCalls.BatchEnvironment, ByVal strFY As String, ByVal canUse9xxx As Boolean, Optional ByVal currentBatch As String = "")
        If combo Is Nothing Then Exit Sub
        combo.Clear()
        If batchEnv Is Nothing OrElse batchEnv.BatchType = GlobalServerCalls.BatchEnvironment.BatchTypes.NoBatching Then Exit Sub
        If String.IsNullOrEmpty(strFY) Then strFY = TELTANORClass.UserYear
        Dim batches() As GlobalServerCalls.BatchMetaData = Nothing
        Try
            batches = GlobalServerCalls.GetOpenBatches(EntryPoint._MySocketProxy, New GlobalServerCalls.GetOpenBatchesParms(TwoDigits(TELTANORClass.UserDiNo), TwoDigits(strFY)))
        Catch ex As Exception
            batches = Nothing
        End Try
        If batches Is Nothing Then Exit Sub
        For Each bm As GlobalServerCalls.BatchMetaData In batches
            If bm Is Nothing Then Continue For
            Dim no As Integer
            If Integer.TryParse(Trim(bm.BatchNumber), no) AndAlso no >= 9000 AndAlso Not canUse9xxx Then Continue For
            Dim tag As Object = bm
            combo.AddItem(New TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem(Trim(bm.BatchNumber) & " - " & Trim(bm.Description), tag))
        Next
        If Not String.IsNullOrEmpty(Trim(currentBatch)) Then SelectItemByString(combo, Trim(currentBatch), True, True, -1)
        SetDroppedWidth(combo, True)
    End Sub

    ''' <summary>
    ''' The batch number (first four characters) of the combo's text; batchText gets the whole
    ''' text. "" when the text does not start with a number.
    ''' </summary>
    Friend Function GetBatchNumber(ByVal combo As TELTANORComboBox, ByRef batchText As String) As String
        batchText = ""
        If combo Is Nothing Then Return ""
        batchText = Trim(combo.Text)
        Dim no As String = Trim(Left(batchText, 4))
        If IsNumeric(no) Then Return CInt(no).ToString("0000")
        Return ""
    End Function

    ''' <summary>
    ''' True when the combo's batch is a revolving-year ("X") batch; batchType returns the type
    ''' found. The type comes from the item's batch data, or, for plain "0012 - ..." items, from
    ''' the district's X batches.
    ''' </summary>
    Friend Function IsXBatch(ByVal combo As TELTANORComboBox, ByRef batchType As String) As Boolean
        Dim batchNo As String = ""
        batchType = GetBatchTypeOfCombo(combo, batchNo)
        Return batchType = "X"
    End Function

    Private Function GetBatchTypeOfCombo(ByVal combo As TELTANORComboBox, ByRef batchNo As String) As String
        Dim bm As GlobalServerCalls.BatchMetaData = TryCast(GetSelectedListItemTag(combo), GlobalServerCalls.BatchMetaData)
        If bm IsNot Nothing Then
            batchNo = Trim(bm.BatchNumber)
            Return Trim(bm.BatchType)
        End If
        Dim text As String = ""
        batchNo = GetBatchNumber(combo, text)
        If batchNo = "" Then Return ""
        If GetXBatch(TELTANORClass.UserDiNo, TELTANORClass.UserYear, batchNo) IsNot Nothing Then Return "X"
        Return ""
    End Function

    ''' <summary>
    ''' For an X batch with due-date control, the payment due date must be given, after the
    ''' batch's closed due date and not after its last due date. Other batches always pass.
    ''' </summary>
    Friend Function IsXBatchAndDueDateIsOk(ByVal combo As TELTANORComboBox, ByVal dueDate As Date, ByRef msg As String) As Boolean
        msg = ""
        Dim batchNo As String = ""
        If GetBatchTypeOfCombo(combo, batchNo) <> "X" Then Return True
        Dim xb As TELTANORSystem.Databases.GLDSYS.BATCH = GetXBatch(TELTANORClass.UserDiNo, TELTANORClass.UserYear, batchNo)
        If xb Is Nothing OrElse Not HPYesNoToBoolean(xb.XDateCtl) Then Return True
        If isZeroDate(dueDate) Then
            msg = "X batch " & batchNo & ": a payment due date is required"
            Return False
        End If
        If Not isZeroDate(xb.XDueDateClosed) AndAlso dueDate <= CDate(xb.XDueDateClosed) Then
            msg = "X batch " & batchNo & ": payment due date must be after " & FormatTELTANORDateString(xb.XDueDateClosed)
            Return False
        End If
        If Not isZeroDate(xb.XDueDateLast) AndAlso dueDate > CDate(xb.XDueDateLast) Then
            msg = "X batch " & batchNo & ": payment due date must not be after " & FormatTELTANORDateString(xb.XDueDateLast)
            Return False
        End If
        Return True
    End Function

    ''' <summary>The X batch record of a district and year with the given number, or Nothing.</summary>
    Friend Function GetXBatch(ByVal strDiNo As String, ByVal strYear As String, ByVal batchNumber As String) As TELTANORSystem.Databases.GLDSYS.BATCH
        Dim batches() As TELTANORSystem.Databases.GLDSYS.BATCH = GlobalServerCalls.GetXBatches(EntryPoint._MySocketProxy, strDiNo, strYear)
        If batches Is Nothing Then Return Nothing
        For Each b As TELTANORSystem.Databases.GLDSYS.BATCH In batches
            If b IsNot Nothing AndAlso Trim(b.No) = Trim(batchNumber) Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A transaction may be changed or deleted while its X batch due-date status is blank, "T"
    ''' or "R"; resultStatus returns the status found.
    ''' </summary>
    Friend Function IsOKToDeleteOrChangeConsideringXBatchStatus(ByVal xDdStatus As String, ByRef resultStatus As String) As Boolean
        resultStatus = Trim(xDdStatus).ToUpper
        If Not _BatchData.booEnvironmentSet Then Return True
        Return resultStatus = "" OrElse resultStatus = "T" OrElse resultStatus = "R"
    End Function

    Private Function TwoDigits(ByVal value As String) As String
        Dim s As String = Trim(value)
        If s.Length > 2 Then s = s.Substring(s.Length - 2)
        Return s.PadLeft(2, "0"c)
    End Function

#End Region

#Region " Reuse Values"

    ''' <summary>Remembers the batch, description and invoice date of the entry just saved.</summary>
    Friend Sub SetReuseValues(ByVal batchNumber As String, ByVal invoiceDescription As String, ByVal invoiceDate As Date, ByVal batchText As String)
        If Trim(batchNumber) <> "" Then ReuseBatch = Trim(batchNumber)
        ReuseInvoice = invoiceDescription
        ReuseInvoiceDate = invoiceDate
    End Sub

    ''' <summary>Remembers the batch, description and invoice date of the PO invoice payment just saved.</summary>
    Friend Sub SetReuseValuesIP(ByVal batchNumber As String, ByVal invoiceDescription As String, ByVal invoiceDate As Date, ByVal batchText As String)
        If Trim(batchNumber) <> "" Then ReuseBatchIP = Trim(batchNumber)
        ReuseInvoiceIP = invoiceDescription
        ReuseInvoiceDateIP = invoiceDate
    End Sub

    ''' <summary>
    ''' Copies the chosen value(s) from a data form's controls into the reuse values: the batch
    ''' number from the batch combo, the date from the invoice date picker, the description from
    ''' its text box. Controls passed as Nothing are skipped.
    ''' </summary>
    Friend Sub ChangeReuseValues(ByVal reuseWhat As ReuseChoices, Optional ByVal batchCombo As TELTANORComboBox = Nothing, Optional ByVal invoiceDatePicker As TELTANORDateTimePicker2 = Nothing, Optional ByVal descriptionBox As Control = Nothing)
        If (reuseWhat = ReuseChoices.All OrElse reuseWhat = ReuseChoices.Batch) AndAlso batchCombo IsNot Nothing Then
            Dim text As String = ""
            Dim no As String = GetBatchNumber(batchCombo, text)
            If no <> "" Then ReuseBatch = no
        End If
        If (reuseWhat = ReuseChoices.All OrElse reuseWhat = ReuseChoices.InvoiceDate) AndAlso invoiceDatePicker IsNot Nothing Then
            ReuseInvoiceDate = invoiceDatePicker.DateOnScreen
        End If
        If (reuseWhat = ReuseChoices.All OrElse reuseWhat = ReuseChoices.InvoiceDescription) AndAlso descriptionBox IsNot Nothing Then
            ReuseInvoice = descriptionBox.Text
        End If
    End Sub

#End Region

#Region " Vendors And Accounts"

    ''' <summary>Reads a vendor (district and vendor number) and its additional addresses into _VendorData.</summary>
    Friend Sub DoVendorSearch(ByVal strDiVendor As String)
        Dim key As String = Trim(strDiVendor)
        If key = "" Then Exit Sub
        _VendorData.Search(key, "52", "01")
        If key.Length > 2 Then _VendorData.SearchAddlAddresses(key.Substring(2))
    End Sub

    ''' <summary>
    ''' Name and address the payment goes to: the vendor's remit-to (or, when it has none, its
    ''' own) address, or the additional address with the given number. One line each.
    ''' </summary>
    Friend Function ResolvedRemitNameAndAddress(ByVal vendor As Object, ByVal addtlAddresses As Object, ByVal addressNumber As String, Optional ByVal nameOnly As Boolean = False, Optional ByVal includeName As Boolean = True) As String
        Dim lines As New List(Of String)
        Dim addrNo As String = Trim(addressNumber)
        Try
            If addrNo <> "" AndAlso addrNo <> "00" AndAlso addtlAddresses IsNot Nothing AndAlso addtlAddresses.ContainsKey(addrNo) Then
                Dim a As Object = addtlAddresses(addrNo)
                If includeName Then lines.Add(Trim(CStr(a.VendorName)))
                If Not nameOnly Then
                    lines.AddRange(New String() {Trim(CStr(a.VendorAddress1)), Trim(CStr(a.VendorAddress2)), Trim(CStr(a.VendorAddress3)), (Trim(CStr(a.VendorCity)) & " " & Trim(CStr(a.VendorState)) & " " & Trim(CStr(a.VendorZIP))).Trim})
                End If
            ElseIf vendor IsNot Nothing Then
                Dim useRemit As Boolean = Trim(CStr(vendor.Rname)) <> ""
                If includeName Then lines.Add(Trim(CStr(If(useRemit, vendor.Rname, vendor.Name))))
                If Not nameOnly Then
                    If useRemit Then
                        lines.AddRange(New String() {Trim(CStr(vendor.Raddr1)), Trim(CStr(vendor.Raddr2)), Trim(CStr(vendor.Raddr3)), (Trim(CStr(vendor.Rcity)) & " " & Trim(CStr(vendor.Rstate)) & " " & Trim(CStr(vendor.Rzip))).Trim})
                    Else
                        lines.AddRange(New String() {Trim(CStr(vendor.Addr1)), Trim(CStr(vendor.Addr2)), Trim(CStr(vendor.Addr3)), (Trim(CStr(vendor.City)) & " " & Trim(CStr(vendor.State)) & " " & Trim(CStr(vendor.Zip))).Trim})
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        lines.RemoveAll(Function(l As String) l = "")
        Return String.Join(vbCrLf, lines.ToArray)
    End Function

    ''' <summary>
    ''' Asks the server whether another transaction of the district already has this vendor and
    ''' invoice (the original vendor/invoice of the record being changed do not count). True when
    ''' it is a duplicate; msg holds the server's message.
    ''' </summary>
    Friend Function checkForDuplicateInvoice(ByVal strTable As String, ByVal strVendorNo As String, ByVal strInvoice As String, ByVal strOrigVendorNo As String, ByVal strOrigInvoice As String, ByRef msg As String, Optional ByVal showStatus As Boolean = True) As Boolean
        msg = ""
        Dim result As GlobalServerCalls.CheckDuplicateInvoiceResult = GlobalServerCalls.CheckDuplicateInvoice(EntryPoint._MySocketProxy, New GlobalServerCalls.CheckDuplicateInvoiceRequestParms(TELTANORClass.UserDiNo, strVendorNo, strInvoice, strOrigVendorNo, strOrigInvoice))
        If result Is Nothing Then Return False
        msg = result.ErrMessage
        If result.IsDuplicateInvoice AndAlso String.IsNullOrEmpty(Trim(msg)) Then msg = "Invoice " & Trim(strInvoice) & " already exists for vendor " & Trim(strVendorNo)
        Return result.IsDuplicateInvoice
    End Function

    ''' <summary>
    ''' Sets an account class control up for a district: field count, lengths, delimiters and
    ''' types, title and the account entry list; allowLookUp lets it open the account lookup.
    ''' </summary>
    Friend Sub SetUpAccountClass(ByVal acct As TELTANORAccountClass, ByVal district As TELTANORSystem.Databases.GLDSYS.DISTRICT, Optional ByVal allowLookUp As Boolean = True)
        If acct Is Nothing OrElse district Is Nothing OrElse district.GlDiNo Is Nothing Then Exit Sub
        Try
            acct.FldCount = district.AcNoFields
            For ix As Integer = 0 To CInt(district.AcNoFields) - 1
                acct.FldLen(ix) = district.AcFieldLen(ix)
                acct.FldDelimiter(ix) = CChar(If(Trim(CStr(district.AcFieldDelim(ix))) = "", " ", CStr(district.AcFieldDelim(ix))))
                acct.FldNumeric(ix) = (CStr(district.AcFieldType(ix)) <> "A")
            Next
            acct.AcctTitle = district.AcctTitle
            acct.AllowLookUp = allowLookUp
            acct.DataName = "AccountEntryList" & TwoDigits(CStr(district.No)) & TwoDigits(TELTANORClass.UserYear)
            acct.Setup()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets an account control up as an account mask over the logon district: every field may
    ''' hold "?" wildcards and starts as all "?". Only the top control gets the account title.
    ''' </summary>
    Friend Sub SetupAcct(ByVal acct As TELTANORAccountClass, ByVal isTopControl As Boolean)
        If acct Is Nothing OrElse objDistrict Is Nothing OrElse objDistrict.GlDiNo Is Nothing Then Exit Sub
        acct.AllowQuestionMark = True
        acct.AllowLookUp = False
        acct.AllowDropList = False
        acct.ClearAcctInfo()
        If isTopControl Then
            acct.AcctTitle = objDistrict.AcctTitle
            acct.AssociateLabelText = objDistrict.AcctTitle
        End If
        acct.FldCount = objDistrict.AcNoFields
        For i As Integer = 0 To CInt(objDistrict.AcNoFields)
            acct.FldLen(i) = objDistrict.AcFieldLen(i)
            acct.FldDelimiter(i) = CChar(Left(CStr(objDistrict.AcFieldDelim(i)) & " ", 1))
            acct.FldDefaultFillChar(i) = "?"c
            acct.FldNumeric(i) = (UCase(CStr(objDistrict.AcFieldType(i))) <> "A")
        Next
        acct.FldPresetAllFields = New String("?"c, CInt(objDistrict.AcctclassLen))
        acct.Setup()
    End Sub

    ''' <summary>Fills an account class control with an account (unformatted) and shows it formatted.</summary>
    Friend Sub PopulateAccountClassCombo(ByVal acct As TELTANORAccountClass, ByVal accountNumber As String, Optional ByVal addToRecent As Boolean = False)
        If acct Is Nothing Then Exit Sub
        acct.ClipText = accountNumber
        If addToRecent AndAlso Trim(accountNumber) <> "" Then AddRecentAccount(accountNumber)
    End Sub

    ''' <summary>Reloads the recently used accounts into an account class control's list.</summary>
    Friend Sub ReloadAccountClassCombo(ByVal acct As TELTANORAccountClass)
        If acct Is Nothing OrElse __mruAccounts Is Nothing OrElse __mruAccounts.Length = 0 Then Exit Sub
        acct.LoadList(__mruAccounts)
    End Sub

    Private Const MRU_ACCOUNTS_MAX As Integer = 20

    Private Sub AddRecentAccount(ByVal accountNumber As String)
        Dim list As New List(Of String)
        list.Add(Trim(accountNumber))
        If __mruAccounts IsNot Nothing Then
            For Each a As String In __mruAccounts
                If Trim(a) <> Trim(accountNumber) AndAlso list.Count < MRU_ACCOUNTS_MAX Then list.Add(a)
            Next
        End If
        __mruAccounts = list.ToArray
    End Sub

    ''' <summary>
    ''' Checks an account of a district and year: it must exist, and the server's account rules
    ''' for this transaction type must pass. msg says why not; showMsg also shows it in a box.
    ''' </summary>
    Friend Function ValidateAccountClass(ByVal strDiNo As String, ByVal strYear As String, ByVal tnxType As String, ByVal accountNumber As String, ByRef msg As String, Optional ByVal showMsg As Boolean = False, Optional ByRef encumbrance As Object = Nothing, Optional ByVal lineNumber As String = "-1", Optional ByRef fullValidationInfo As Object = Nothing, Optional ByVal logPrefix As String = "") As Boolean
        msg = ""
        Dim acctNo As String = Trim(accountNumber)
        If acctNo = "" Then
            msg = "Account number is required"
        Else
            Dim rec As GlobalServerCalls.AccountRecord = GlobalServerCalls.GetAccountRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetAccountRecordParms(strDiNo, strYear, acctNo))
            If rec Is Nothing Then
                msg = "Account " & acctNo & " does not exist"
            Else
                encumbrance = rec.Value.Balance
                Dim info As GlobalServerCalls.AdditionalAcctClassValidationInfo = GlobalServerCalls.GetAdditionalAcctClassValidationInfo(EntryPoint._MySocketProxy, New GlobalServerCalls.AdditionalAcctClassValidationRequestBuffer(strDiNo, strYear, tnxType, acctNo))
                If info IsNot Nothing AndAlso Not info.Success Then msg = info.ErrorMessage
            End If
        End If
        If msg = "" Then Return True
        If lineNumber <> "-1" AndAlso lineNumber <> "" Then msg = "Line " & lineNumber & ": " & msg
        ServerCallInProgressLogger(logPrefix & " ValidateAccountClass " & acctNo & ": " & msg, False, False)
        If showMsg Then MsgBox(msg, MsgBoxStyle.Exclamation, "Account")
        Return False
    End Function

#End Region

#Region " Messages, Print And PO Quick View"

    ''' <summary>Keeps a message under its topic (time-stamped) for frmDisplayedMessages.</summary>
    Friend Sub AddDisplayedMessage(ByVal topic As String, ByVal msg As String)
        If String.IsNullOrEmpty(Trim(msg)) Then Exit Sub
        Dim key As String = If(String.IsNullOrEmpty(Trim(topic)), "General", Trim(topic))
        If Not _DisplayedMessagesDictionary.ContainsKey(key) Then _DisplayedMessagesDictionary.Add(key, New List(Of String))
        _DisplayedMessagesDictionary(key).Add(Now.ToString("HH:mm:ss") & "  " & msg.Trim)
    End Sub

    ''' <summary>Forgets every message kept by AddDisplayedMessage.</summary>
    Friend Sub ClearDisplayedMessages()
        _DisplayedMessagesDictionary.Clear()
    End Sub

    ''' <summary>
    ''' Builds the quick view of a purchase order (or requisition) with the layout chosen in
    ''' frmPOQuickView (_POQuickViewInfo) and shows it through the InstaPrint control; msgOut tells
    ''' why nothing is shown.
    ''' </summary>
    Friend Sub CreatePOQuickView(ByRef inpMain As TELTANORSystem.TELTANORInstaPrint, ByVal PONumber As String, ByVal strDiNo As String, ByVal strFY As String, ByVal REQNumber As String, ByRef msgOut As String)
        Dim html As String = POQuickViewHtmlGenerator.CreatePOQuickViewHtml(inpMain, PONumber, strDiNo, strFY, REQNumber, msgOut)
        If html Is Nothing Then
            If String.IsNullOrEmpty(msgOut) Then msgOut = "No quick view data for PO " & Trim(PONumber)
            Exit Sub
        End If
        ' The generator has cleared inpMain; the quick view is shown through it as HTML.
        inpMain.Caption = "PO Quick View " & Trim(PONumber)
        inpMain.HTMLText = html
        inpMain.ShowInstaPrint(False)
        msgOut = ""
    End Sub

#End Region

End Module
