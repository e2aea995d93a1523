' The settings-backed globals of modGlobal (saved search criteria, preferences, reuse values,
' form and grid layouts) and the storage they share.
Imports TELTANORSystem.TELTANORNetBase

Partial Public Module modGlobal

#Region " Settings Storage"

    ''' <summary>
    ''' Every helper passes this one section to QSSXDSProxy, so the key alone identifies a setting.
    ''' Two properties that used the same key string would read and overwrite one shared value.
    ''' </summary>
    Private Const SETTINGS_SECTION As String = "GENERAL"

    ''' <summary>
    ''' Values written in this run. AddSettingsUpdate only queues a change until UpdateSettings
    ''' sends it, so a value read back before then must come from here.
    ''' </summary>
    Private _SettingsWritten As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Looks a name up in two places: first in this run's own writes in _SettingsWritten, then in
    ''' the stored value from QSSXDSProxy.SettingValue. Each typed getter below calls it with "" as
    ''' the default, so that it can tell a blank result apart and apply its own default.
    ''' </summary>
    Private Function GetSettingString(ByVal name As String, ByVal defaultValue As String) As String
        Dim value As String = Nothing
        ' A cache hit returns exactly what was last written, even "", and skips defaultValue. For
        ' example, after SettingsPOPaymentHideC = Nothing, the getter in the same run returns ""
        ' and not "False".
        If _SettingsWritten.TryGetValue(name, value) Then Return value
        ' A proxy read that throws is handled like a missing value. The getter then falls back to
        ' defaultValue instead of passing the exception to the property caller.
        Try
            value = QSSXDSProxy.SettingValue(SETTINGS_SECTION, name, defaultValue)
        Catch ex As Exception
            value = Nothing
        End Try
        ' Only Nothing is replaced by defaultValue. A stored "" is returned as "", and the typed
        ' getters then treat it as blank themselves.
        If value Is Nothing Then Return defaultValue
        Return value
    End Function

    ''' <summary>
    ''' Writes in two steps: it records the value locally, then queues it with AddSettingsUpdate.
    ''' Nothing reaches storage until FlushSettings calls UpdateSettings, so the local record is
    ''' what makes a read-back in this run agree with the write.
    ''' </summary>
    Private Sub PutSettingString(ByVal name As String, ByVal value As String)
        ' Nothing is written as "". Every typed getter reads "" as nothing saved and answers with
        ' its default, so assigning Nothing in effect resets a setting for the typed properties.
        If value Is Nothing Then value = ""
        Dim oldValue As String = Nothing
        ' Skips a value equal to the one already written in this run, so repeated assignments of
        ' the same text queue a single update. The check sees only this run's writes: the first
        ' write of a value that equals the stored one is still queued.
        If _SettingsWritten.TryGetValue(name, oldValue) AndAlso oldValue = value Then Exit Sub
        ' The local record is updated before the queue call. If AddSettingsUpdate then fails,
        ' reads in this run still return the new value even though it will not be saved.
        _SettingsWritten(name) = value
        ' A failure to queue is swallowed. The property setter returns normally and gives the
        ' caller no sign that the value will be missing on the next start.
        Try
            QSSXDSProxy.AddSettingsUpdate(SETTINGS_SECTION, name, value, name, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts "Y" and "N", as written by PutSettingBoolean, and also "True" and "False", in any
    ''' case and with blanks trimmed. Any other text, such as "1", "Yes" or "T", returns
    ''' defaultValue rather than raising.
    ''' </summary>
    Private Function GetSettingBoolean(ByVal name As String, ByVal defaultValue As Boolean) As Boolean
        Dim value As String = Trim(GetSettingString(name, ""))
        ' Blank means nothing saved, because GetSettingString was given "" as its default. Here
        ' the caller's default applies; for every Boolean property in this module that default is
        ' False.
        If value = "" Then Return defaultValue
        If String.Compare(value, "Y", True) = 0 OrElse String.Compare(value, "True", True) = 0 Then Return True
        If String.Compare(value, "N", True) = 0 OrElse String.Compare(value, "False", True) = 0 Then Return False
        Return defaultValue
    End Function

    ''' <summary>
    ''' Always stores the single letter "Y" or "N". IIf returns Object, hence the ToString before
    ''' the value reaches PutSettingString.
    ''' </summary>
    Private Sub PutSettingBoolean(ByVal name As String, ByVal value As Boolean)
        PutSettingString(name, IIf(value, "Y", "N").ToString)
    End Sub

    ''' <summary>
    ''' Trims the value, then parses it with Integer.TryParse. A missing, blank or non-integer value
    ''' such as "12.5" or "abc" yields defaultValue. That default is 0 for most integer properties
    ''' here and -1 for the frozen-column indexes.
    ''' </summary>
    Private Function GetSettingInteger(ByVal name As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(Trim(GetSettingString(name, "")), result) Then Return result
        Return defaultValue
    End Function

    ''' <summary>
    ''' Formats with the invariant culture, so the text holds only digits and a leading minus. For
    ''' example, -1 is stored as "-1", which GetSettingInteger parses back unchanged.
    ''' </summary>
    Private Sub PutSettingInteger(ByVal name As String, ByVal value As Integer)
        PutSettingString(name, value.ToString(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, so "10.5" reads as 10.5 whatever
    ''' the user's regional settings. "10,5" and "1,000" fail and give defaultValue, because Float
    ''' allows no thousands separator.
    ''' </summary>
    Private Function GetSettingSingle(ByVal name As String, ByVal defaultValue As Single) As Single
        Dim result As Single
        If Single.TryParse(Trim(GetSettingString(name, "")), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result) Then Return result
        Return defaultValue
    End Function

    ''' <summary>
    ''' Writes the invariant-culture form with "." as the decimal separator, e.g. 9.75 becomes
    ''' "9.75". This is the only form GetSettingSingle is set up to read back.
    ''' </summary>
    Private Sub PutSettingSingle(ByVal name As String, ByVal value As Single)
        PutSettingString(name, value.ToString(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>Stored as CCYYMMDD; a missing or zero date reads back as the zero date.</summary>
    Private Function GetSettingDate(ByVal name As String) As Date
        ' There is no caller-supplied default. getDateFromCCYYMMDDString alone decides what a
        ' blank or malformed stored value becomes.
        Return getDateFromCCYYMMDDString(GetSettingString(name, ""))
    End Function

    Private Sub PutSettingDate(ByVal name As String, ByVal value As Date)
        ' Goes through getCCYYMMDDStringFromDate, the counterpart of the parser in GetSettingDate.
        ' A change to the text format must be made on both sides, or saved dates stop reading
        ' back.
        PutSettingString(name, getCCYYMMDDStringFromDate(value))
    End Sub

    ''' <summary>
    ''' Colors are kept as the signed ARGB integer. An opaque color has alpha 255, which sets the
    ''' sign bit, so opaque red (&amp;HFFFF0000) is stored as "-65536". Integer.TryParse reads the
    ''' minus sign back correctly.
    ''' </summary>
    Private Function GetSettingColor(ByVal name As String, ByVal defaultValue As Color) As Color
        Dim argb As Integer
        ' An ARGB of 0 counts as nothing saved. Color.Empty.ToArgb is 0, so assigning Color.Empty
        ' to _PrefGridColor later reads back as Color.LightYellow and not as Empty.
        If Integer.TryParse(Trim(GetSettingString(name, "")), argb) AndAlso argb <> 0 Then Return Color.FromArgb(argb)
        Return defaultValue
    End Function

    Private Sub PutSettingColor(ByVal name As String, ByVal value As Color)
        ' ToArgb keeps the alpha channel but not a known-color name. Color.FromArgb therefore
        ' returns an unnamed color: comparing it with = against Color.LightYellow is False, while
        ' comparing the two ToArgb values is True.
        PutSettingString(name, value.ToArgb.ToString(Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>Comma-separated integers; Nothing when none were saved.</summary>
    Private Function GetSettingIntegers(ByVal name As String) As Integer()
        ' Splits on commas and parses each part on its own. A part that is blank or not an integer
        ' becomes 0, because TryParse sets its out value to 0 when it fails. For example, "120,
        ' x,,80" gives {120, 0, 0, 80}.
        Dim value As String = Trim(GetSettingString(name, ""))
        ' A blank value gives Nothing, not an empty array. Every column-width property passes this
        ' straight to its caller, which has to check for Nothing before reading the array.
        If value = "" Then Return Nothing
        Dim parts() As String = value.Split(","c)
        ' The array has one slot per comma-separated part, so its length is the number of commas
        ' plus one. Trailing commas therefore add zero entries, e.g. "5,6," gives {5, 6, 0}.
        Dim result(parts.Length - 1) As Integer
        For i As Integer = 0 To parts.Length - 1
            Integer.TryParse(Trim(parts(i)), result(i))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Nothing and an empty array both end up as "". String.Join of no parts is "", so both read
    ''' back as Nothing.
    ''' </summary>
    Private Sub PutSettingIntegers(ByVal name As String, ByVal value() As Integer)
        If value Is Nothing Then
            PutSettingString(name, "")
        Else
            ' Joins invariant-culture numbers with commas, e.g. {120, 80, 200} becomes
            ' "120,80,200". This is the exact shape GetSettingIntegers splits apart again.
            PutSettingString(name, String.Join(",", Array.ConvertAll(value, Function(i As Integer) i.ToString(Globalization.CultureInfo.InvariantCulture))))
        End If
    End Sub

    ''' <summary>
    ''' Stored as "x,y" through the integer-list helpers. Fewer than two numbers gives Point.Empty,
    ''' numbers past the second are ignored, and a location saved as (0,0) cannot be told apart from
    ''' an unsaved one.
    ''' </summary>
    Private Function GetSettingPoint(ByVal name As String) As Point
        Dim v() As Integer = GetSettingIntegers(name)
        If v Is Nothing OrElse v.Length < 2 Then Return Point.Empty
        Return New Point(v(0), v(1))
    End Function

    Private Sub PutSettingPoint(ByVal name As String, ByVal value As Point)
        ' Point(100, 200) is stored as "100,200". Negative coordinates, such as a window on a
        ' monitor to the left, keep their minus signs.
        PutSettingIntegers(name, New Integer() {value.X, value.Y})
    End Sub

    ''' <summary>
    ''' Same layout as GetSettingPoint, stored as "width,height". A missing value, or one with a
    ''' single number, gives Size.Empty, whose width and height are both 0.
    ''' </summary>
    Private Function GetSettingSize(ByVal name As String) As Size
        Dim v() As Integer = GetSettingIntegers(name)
        If v Is Nothing OrElse v.Length < 2 Then Return Size.Empty
        Return New Size(v(0), v(1))
    End Function

    Private Sub PutSettingSize(ByVal name As String, ByVal value As Size)
        PutSettingIntegers(name, New Integer() {value.Width, value.Height})
    End Sub

    ''' <summary>Sends the queued setting changes so they are there on the next start.</summary>
    Private Sub FlushSettings()
        ' Sends every change queued by PutSettingString since the last flush in one call; until
        ' then the changes exist only in this process. A failed send is swallowed, and
        ' _SettingsWritten is not cleared, so this run keeps reading the unsaved values.
        Try
            QSSXDSProxy.UpdateSettings()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Saved Search Criteria"

    ' Search criteria the search panels keep between searches and between runs.
    ' Each is a GENERAL setting of the same name in upper case.

    Friend Property SearchAPPTCDBatchNo() As String
        Get
            ' Each key string appears twice, once in the getter and once in the setter, and both
            ' must stay the same. Renaming a key leaves the value saved under the old name behind,
            ' and the property reads "" until it is set again.
            Return GetSettingString("SEARCHAPPTCDBATCHNO", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDBATCHNO", value)
        End Set
    End Property
    ''' <summary>
    ''' Free text, returned as stored. If it holds a status code, comparing it with other codes is
    ''' left to the caller.
    ''' </summary>
    Friend Property SearchAPPTCDStatus() As String
        Get
            Return GetSettingString("SEARCHAPPTCDSTATUS", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDSTATUS", value)
        End Set
    End Property
    ''' <summary>
    ''' The Hi and Lo bounds use separate keys and are saved independently. Nothing here keeps Lo at
    ''' or below Hi, so a pair saved in either order comes back in that order.
    ''' </summary>
    Friend Property SearchHPPOHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPPOHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPOHINUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' Read on its own, this returns "" when only SearchHPPOHiNumber was ever saved. Each key of a
    ''' pair can be unset while the other is set.
    ''' </summary>
    Friend Property SearchHPPOLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPPOLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPOLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' The Req pair uses different keys from the plain Hi/Lo pair above, so both ranges are kept
    ''' side by side.
    ''' </summary>
    Friend Property SearchHPPOReqHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPPOREQHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPOREQHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPPOReqLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPPOREQLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPOREQLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPPVHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPPVHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPVHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPPVLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPPVLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPVLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' The batch range of this group is separate from its number range, which is two more keys for
    ''' the same panel.
    ''' </summary>
    Friend Property SearchHPPVBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPPVBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPVBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPPVBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPPVBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPVBATCHLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' A description is free text and may hold commas. Unlike the column-width settings, string
    ''' settings are never split, so commas come back intact.
    ''' </summary>
    Friend Property SearchHPPVDescription() As String
        Get
            Return GetSettingString("SEARCHHPPVDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPVDESCRIPTION", value)
        End Set
    End Property
    ''' <summary>
    ''' Another Hi/Lo/Batch/Description group with the same shape, under its own key prefix. Each
    ''' group's keys are written in full, not built from the prefix.
    ''' </summary>
    Friend Property SearchHPTCHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPTCHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPTCHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPTCLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPTCLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPTCLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPTCBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPTCBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPTCBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPTCBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPTCBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPTCBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPTCDescription() As String
        Get
            Return GetSettingString("SEARCHHPTCDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPTCDESCRIPTION", value)
        End Set
    End Property
    Friend Property SearchHPCMHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPCMHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCMHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCMLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPCMLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCMLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCMBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPCMBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCMBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCMBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPCMBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCMBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCMDescription() As String
        Get
            Return GetSettingString("SEARCHHPCMDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCMDESCRIPTION", value)
        End Set
    End Property
    ''' <summary>
    ''' Same group shape again. Copying a group to add one more means changing every key string in
    ''' it, in both getter and setter.
    ''' </summary>
    Friend Property SearchHPRCHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPRCHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPRCHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPRCLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPRCLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPRCLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPRCBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPRCBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPRCBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPRCBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPRCBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPRCBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPRCDescription() As String
        Get
            Return GetSettingString("SEARCHHPRCDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPRCDESCRIPTION", value)
        End Set
    End Property
    ''' <summary>
    ''' This group adds vendor range, entered-date and audit-ID keys beyond the usual four.
    ''' </summary>
    Friend Property SearchHPCLHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCLLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCLBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCLBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCLDescription() As String
        Get
            Return GetSettingString("SEARCHHPCLDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLDESCRIPTION", value)
        End Set
    End Property
    Friend Property SearchHPCLVendorHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLVENDORHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLVENDORHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPCLVendorLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPCLVENDORLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLVENDORLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' Kept as text and not through GetSettingDate, so any date format the panel uses is stored
    ''' verbatim. An unsaved begin or end reads as "".
    ''' </summary>
    Friend Property SearchHPCLEnteredBegin() As String
        Get
            Return GetSettingString("SEARCHHPCLENTEREDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLENTEREDBEGIN", value)
        End Set
    End Property
    Friend Property SearchHPCLEnteredEnd() As String
        Get
            Return GetSettingString("SEARCHHPCLENTEREDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLENTEREDEND", value)
        End Set
    End Property
    ''' <summary>
    ''' An ID is stored as text. Leading zeros and any other characters are kept exactly as entered.
    ''' </summary>
    Friend Property SearchHPCLAuditID() As String
        Get
            Return GetSettingString("SEARCHHPCLAUDITID", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPCLAUDITID", value)
        End Set
    End Property
    Friend Property SearchHPLBHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPLBHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPLBHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPLBLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPLBLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPLBLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPLBBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHHPLBBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPLBBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchHPLBBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHHPLBBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPLBBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchHPLBDescription() As String
        Get
            Return GetSettingString("SEARCHHPLBDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPLBDESCRIPTION", value)
        End Set
    End Property
    ''' <summary>
    ''' A single search value with no Hi/Lo partner.
    ''' </summary>
    Friend Property SearchAAUPDTWrNo() As String
        Get
            Return GetSettingString("SEARCHAAUPDTWRNO", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAAUPDTWRNO", value)
        End Set
    End Property
    Friend Property SearchAPPTCDDi() As String
        Get
            Return GetSettingString("SEARCHAPPTCDDI", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDDI", value)
        End Set
    End Property
    ''' <summary>
    ''' The due-date range is kept as two plain strings. Unlike ReuseInvoiceDate, it is not
    ''' converted to a Date here.
    ''' </summary>
    Friend Property SearchAPPTCDDueLo() As String
        Get
            Return GetSettingString("SEARCHAPPTCDDUELO", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDDUELO", value)
        End Set
    End Property
    Friend Property SearchAPPTCDDueHi() As String
        Get
            Return GetSettingString("SEARCHAPPTCDDUEHI", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDDUEHI", value)
        End Set
    End Property
    ''' <summary>
    ''' Stored as one string. If it carries several values, the separator between them is set by the
    ''' code that writes it; this property neither splits nor checks the text.
    ''' </summary>
    Friend Property SearchAPPTCDTnxTypes() As String
        Get
            Return GetSettingString("SEARCHAPPTCDTNXTYPES", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHAPPTCDTNXTYPES", value)
        End Set
    End Property
    ''' <summary>
    ''' The TC payment-due pair sits apart from the other TC keys in the listing, but declaration
    ''' order has no effect; only the key string matters.
    ''' </summary>
    Friend Property SearchTCPaymentDueBegin() As String
        Get
            Return GetSettingString("SEARCHTCPAYMENTDUEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCPAYMENTDUEBEGIN", value)
        End Set
    End Property
    Friend Property SearchTCPaymentDueEnd() As String
        Get
            Return GetSettingString("SEARCHTCPAYMENTDUEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCPAYMENTDUEEND", value)
        End Set
    End Property
    ''' <summary>
    ''' A single free-text value. An unset value reads as "".
    ''' </summary>
    Friend Property SearchHPPOFY() As String
        Get
            Return GetSettingString("SEARCHHPPOFY", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHHPPOFY", value)
        End Set
    End Property
    ''' <summary>
    ''' The LB group repeats the criteria set of the HP groups under a different prefix. The inner
    ''' "LB" in keys such as SEARCHLBLBDESCRIPTION is part of the literal key and must be kept as it
    ''' is.
    ''' </summary>
    Friend Property SearchLBAuditID() As String
        Get
            Return GetSettingString("SEARCHLBAUDITID", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBAUDITID", value)
        End Set
    End Property
    Friend Property SearchLBBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHLBBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchLBBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHLBBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchLBLBDescription() As String
        Get
            Return GetSettingString("SEARCHLBLBDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBLBDESCRIPTION", value)
        End Set
    End Property
    Friend Property SearchLBLBHiNumber() As String
        Get
            Return GetSettingString("SEARCHLBLBHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBLBHINUMBER", value)
        End Set
    End Property
    Friend Property SearchLBLBLoNumber() As String
        Get
            Return GetSettingString("SEARCHLBLBLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBLBLONUMBER", value)
        End Set
    End Property
    Friend Property SearchLBEnteredBegin() As String
        Get
            Return GetSettingString("SEARCHLBENTEREDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBENTEREDBEGIN", value)
        End Set
    End Property
    Friend Property SearchLBEnteredEnd() As String
        Get
            Return GetSettingString("SEARCHLBENTEREDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBENTEREDEND", value)
        End Set
    End Property
    ''' <summary>
    ''' The invoice and paid ranges each use a Begin/End pair of keys. As with the other ranges, the
    ''' order of the two values is not enforced.
    ''' </summary>
    Friend Property SearchLBInvoiceBegin() As String
        Get
            Return GetSettingString("SEARCHLBINVOICEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBINVOICEBEGIN", value)
        End Set
    End Property
    Friend Property SearchLBInvoiceEnd() As String
        Get
            Return GetSettingString("SEARCHLBINVOICEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBINVOICEEND", value)
        End Set
    End Property
    Friend Property SearchLBPaidBegin() As String
        Get
            Return GetSettingString("SEARCHLBPAIDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBPAIDBEGIN", value)
        End Set
    End Property
    Friend Property SearchLBPaidEnd() As String
        Get
            Return GetSettingString("SEARCHLBPAIDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBPAIDEND", value)
        End Set
    End Property
    ''' <summary>
    ''' A string, not a Boolean setting. Whatever text the caller writes, for example "True" or "Y",
    ''' comes back unchanged, and an unset value is "".
    ''' </summary>
    Friend Property SearchLBUnpaidVouchers() As String
        Get
            Return GetSettingString("SEARCHLBUNPAIDVOUCHERS", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBUNPAIDVOUCHERS", value)
        End Set
    End Property
    Friend Property SearchLBVendorHiNumber() As String
        Get
            Return GetSettingString("SEARCHLBVENDORHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBVENDORHINUMBER", value)
        End Set
    End Property
    Friend Property SearchLBVendorLoNumber() As String
        Get
            Return GetSettingString("SEARCHLBVENDORLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBVENDORLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' The CM group holds the same criteria as LB, each under its own key, so the two panels never
    ''' share saved values.
    ''' </summary>
    Friend Property SearchCMAuditID() As String
        Get
            Return GetSettingString("SEARCHCMAUDITID", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMAUDITID", value)
        End Set
    End Property
    Friend Property SearchCMBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHCMBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchCMBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHCMBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchCMCMDescription() As String
        Get
            Return GetSettingString("SEARCHCMCMDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMCMDESCRIPTION", value)
        End Set
    End Property
    Friend Property SearchCMCMHiNumber() As String
        Get
            Return GetSettingString("SEARCHCMCMHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMCMHINUMBER", value)
        End Set
    End Property
    Friend Property SearchCMCMLoNumber() As String
        Get
            Return GetSettingString("SEARCHCMCMLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMCMLONUMBER", value)
        End Set
    End Property
    Friend Property SearchCMEnteredBegin() As String
        Get
            Return GetSettingString("SEARCHCMENTEREDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMENTEREDBEGIN", value)
        End Set
    End Property
    Friend Property SearchCMEnteredEnd() As String
        Get
            Return GetSettingString("SEARCHCMENTEREDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMENTEREDEND", value)
        End Set
    End Property
    Friend Property SearchCMInvoiceBegin() As String
        Get
            Return GetSettingString("SEARCHCMINVOICEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMINVOICEBEGIN", value)
        End Set
    End Property
    Friend Property SearchCMInvoiceEnd() As String
        Get
            Return GetSettingString("SEARCHCMINVOICEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMINVOICEEND", value)
        End Set
    End Property
    Friend Property SearchCMPaidBegin() As String
        Get
            Return GetSettingString("SEARCHCMPAIDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMPAIDBEGIN", value)
        End Set
    End Property
    Friend Property SearchCMPaidEnd() As String
        Get
            Return GetSettingString("SEARCHCMPAIDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMPAIDEND", value)
        End Set
    End Property
    ''' <summary>
    ''' The CM group also has its own payment-due pair, next to the TC and LB pairs with the same
    ''' shape.
    ''' </summary>
    Friend Property SearchCMPaymentDueBegin() As String
        Get
            Return GetSettingString("SEARCHCMPAYMENTDUEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMPAYMENTDUEBEGIN", value)
        End Set
    End Property
    Friend Property SearchCMPaymentDueEnd() As String
        Get
            Return GetSettingString("SEARCHCMPAYMENTDUEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMPAYMENTDUEEND", value)
        End Set
    End Property
    Friend Property SearchCMUnpaidVouchers() As String
        Get
            Return GetSettingString("SEARCHCMUNPAIDVOUCHERS", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMUNPAIDVOUCHERS", value)
        End Set
    End Property
    Friend Property SearchCMVendorHiNumber() As String
        Get
            Return GetSettingString("SEARCHCMVENDORHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMVENDORHINUMBER", value)
        End Set
    End Property
    Friend Property SearchCMVendorLoNumber() As String
        Get
            Return GetSettingString("SEARCHCMVENDORLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHCMVENDORLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' The TC group holds the same set of criteria keys again.
    ''' </summary>
    Friend Property SearchTCAuditID() As String
        Get
            Return GetSettingString("SEARCHTCAUDITID", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCAUDITID", value)
        End Set
    End Property
    Friend Property SearchTCBatchHiNumber() As String
        Get
            Return GetSettingString("SEARCHTCBATCHHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCBATCHHINUMBER", value)
        End Set
    End Property
    Friend Property SearchTCBatchLoNumber() As String
        Get
            Return GetSettingString("SEARCHTCBATCHLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCBATCHLONUMBER", value)
        End Set
    End Property
    Friend Property SearchTCTCDescription() As String
        Get
            Return GetSettingString("SEARCHTCTCDESCRIPTION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCTCDESCRIPTION", value)
        End Set
    End Property
    Friend Property SearchTCTCHiNumber() As String
        Get
            Return GetSettingString("SEARCHTCTCHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCTCHINUMBER", value)
        End Set
    End Property
    Friend Property SearchTCTCLoNumber() As String
        Get
            Return GetSettingString("SEARCHTCTCLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCTCLONUMBER", value)
        End Set
    End Property
    Friend Property SearchTCEnteredBegin() As String
        Get
            Return GetSettingString("SEARCHTCENTEREDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCENTEREDBEGIN", value)
        End Set
    End Property
    Friend Property SearchTCEnteredEnd() As String
        Get
            Return GetSettingString("SEARCHTCENTEREDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCENTEREDEND", value)
        End Set
    End Property
    Friend Property SearchTCInvoiceBegin() As String
        Get
            Return GetSettingString("SEARCHTCINVOICEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCINVOICEBEGIN", value)
        End Set
    End Property
    Friend Property SearchTCInvoiceEnd() As String
        Get
            Return GetSettingString("SEARCHTCINVOICEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCINVOICEEND", value)
        End Set
    End Property
    Friend Property SearchTCPaidBegin() As String
        Get
            Return GetSettingString("SEARCHTCPAIDBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCPAIDBEGIN", value)
        End Set
    End Property
    Friend Property SearchTCPaidEnd() As String
        Get
            Return GetSettingString("SEARCHTCPAIDEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCPAIDEND", value)
        End Set
    End Property
    ''' <summary>
    ''' Any number is kept as text here. A blank value reads as "", not as 0.
    ''' </summary>
    Friend Property SearchTCMileage() As String
        Get
            Return GetSettingString("SEARCHTCMILEAGE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCMILEAGE", value)
        End Set
    End Property
    Friend Property SearchTCUnpaidVouchers() As String
        Get
            Return GetSettingString("SEARCHTCUNPAIDVOUCHERS", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCUNPAIDVOUCHERS", value)
        End Set
    End Property
    Friend Property SearchTCVendorHiNumber() As String
        Get
            Return GetSettingString("SEARCHTCVENDORHINUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCVENDORHINUMBER", value)
        End Set
    End Property
    Friend Property SearchTCVendorLoNumber() As String
        Get
            Return GetSettingString("SEARCHTCVENDORLONUMBER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHTCVENDORLONUMBER", value)
        End Set
    End Property
    ''' <summary>
    ''' The LB payment-due pair comes after the TC group. It still has its own keys, so it does not
    ''' collide with the TC or CM pairs.
    ''' </summary>
    Friend Property SearchLBPaymentDueBegin() As String
        Get
            Return GetSettingString("SEARCHLBPAYMENTDUEBEGIN", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBPAYMENTDUEBEGIN", value)
        End Set
    End Property
    Friend Property SearchLBPaymentDueEnd() As String
        Get
            Return GetSettingString("SEARCHLBPAYMENTDUEEND", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("SEARCHLBPAYMENTDUEEND", value)
        End Set
    End Property
#End Region

#Region " Preferences"

    ' User preferences (frmPreferences, tool-bar toggles), kept as GENERAL settings.

    Friend Property _PrefReuseBatch() As Boolean
        Get
            ' Each preference reads through GetSettingBoolean with the default False. A value that
            ' was never saved, is blank, or is not recognised turns the option off, and saving
            ' writes "Y" or "N".
            Return GetSettingBoolean("PREFREUSEBATCH", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEBATCH", value)
        End Set
    End Property
    ''' <summary>
    ''' The key drops the leading underscore of the property name: "_PrefReuseInvoiceDescription" is
    ''' stored as PREFREUSEINVOICEDESCRIPTION.
    ''' </summary>
    Friend Property _PrefReuseInvoiceDescription() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEINVOICEDESCRIPTION", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEINVOICEDESCRIPTION", value)
        End Set
    End Property
    Friend Property _PrefReuseInvoiceDate() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEINVOICEDATE", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEINVOICEDATE", value)
        End Set
    End Property
    ''' <summary>
    ''' The IP variants have their own keys ending in "IP". They are switched on and off apart from
    ''' the plain reuse preferences.
    ''' </summary>
    Friend Property _PrefReuseIP() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEIP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEIP", value)
        End Set
    End Property
    Friend Property _PrefReuseInvoiceDateIP() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEINVOICEDATEIP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEINVOICEDATEIP", value)
        End Set
    End Property
    Friend Property _PrefReuseBatchIP() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEBATCHIP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEBATCHIP", value)
        End Set
    End Property
    Friend Property _PrefReuseInvoiceDescriptionIP() As Boolean
        Get
            Return GetSettingBoolean("PREFREUSEINVOICEDESCRIPTIONIP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFREUSEINVOICEDESCRIPTIONIP", value)
        End Set
    End Property
    ''' <summary>
    ''' There is one key per grid suffix. Adding a grid means a new property and a new key, because
    ''' keys are literal strings and are not built from a parameter.
    ''' </summary>
    Friend Property _PrefAppendToGridCM() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDCM", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDCM", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridLB() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDLB", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDLB", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridRC() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDRC", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDRC", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridPV() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDPV", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDPV", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridTC() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDTC", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDTC", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridCL() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDCL", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDCL", value)
        End Set
    End Property
    Friend Property _PrefAppendToGridEP() As Boolean
        Get
            Return GetSettingBoolean("PREFAPPENDTOGRIDEP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAPPENDTOGRIDEP", value)
        End Set
    End Property
    ''' <summary>
    ''' The save-search switches are separate keys from the Search* criteria. Turning one off here
    ''' does not clear any saved criteria.
    ''' </summary>
    Friend Property _PrefSaveSearchSettingsCL() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSCL", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSCL", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsCM() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSCM", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSCM", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsEP() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSEP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSEP", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsHP() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSHP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSHP", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsLB() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSLB", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSLB", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsPO() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSPO", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSPO", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsPV() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSPV", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSPV", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsRC() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSRC", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSRC", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsTC() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSTC", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSTC", value)
        End Set
    End Property
    ''' <summary>
    ''' The suffixes used by the save-search switches are all listed literally, one property each.
    ''' </summary>
    Friend Property _PrefSaveSearchSettingsAP() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSAP", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSAP", value)
        End Set
    End Property
    Friend Property _PrefSaveSearchSettingsAA() As Boolean
        Get
            Return GetSettingBoolean("PREFSAVESEARCHSETTINGSAA", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAVESEARCHSETTINGSAA", value)
        End Set
    End Property
    Friend Property __LocalSetting_UseAsteriskToAddNewRow() As Boolean
        Get
            ' The key drops the two leading underscores but keeps the inner one:
            ' LOCALSETTING_USEASTERISKTOADDNEWROW. Despite "Local" in its name, it is saved in the
            ' same GENERAL section as every other setting.
            Return GetSettingBoolean("LOCALSETTING_USEASTERISKTOADDNEWROW", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("LOCALSETTING_USEASTERISKTOADDNEWROW", value)
        End Set
    End Property
    Friend Property __LocalSetting_UseSlashToTabBackward() As Boolean
        Get
            Return GetSettingBoolean("LOCALSETTING_USESLASHTOTABBACKWARD", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("LOCALSETTING_USESLASHTOTABBACKWARD", value)
        End Set
    End Property
    ''' <summary>
    ''' A long literal key. Both copies, in the getter and the setter, must stay identical for the
    ''' value to round-trip.
    ''' </summary>
    Friend Property __LocalSetting_UsePlusShiftPlusToTabForwardBackward() As Boolean
        Get
            Return GetSettingBoolean("LOCALSETTING_USEPLUSSHIFTPLUSTOTABFORWARDBACKWARD", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("LOCALSETTING_USEPLUSSHIFTPLUSTOTABFORWARDBACKWARD", value)
        End Set
    End Property
    Friend Property __LocalSetting_UseEnterKeyToTabForward() As Boolean
        Get
            Return GetSettingBoolean("LOCALSETTING_USEENTERKEYTOTABFORWARD", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("LOCALSETTING_USEENTERKEYTOTABFORWARD", value)
        End Set
    End Property
    Friend Property __LocalSetting_AutoTabAtTheEndOfEntryFields() As Boolean
        Get
            Return GetSettingBoolean("LOCALSETTING_AUTOTABATTHEENDOFENTRYFIELDS", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("LOCALSETTING_AUTOTABATTHEENDOFENTRYFIELDS", value)
        End Set
    End Property
    Friend Property _PrefPVImportVerbose() As Boolean
        Get
            ' Read each time through the settings lookup, so a value set earlier in the run is
            ' seen here at once from _SettingsWritten.
            Return GetSettingBoolean("PREFPVIMPORTVERBOSE", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFPVIMPORTVERBOSE", value)
        End Set
    End Property
    Friend Property _PrefPVImportSort() As Boolean
        Get
            Return GetSettingBoolean("PREFPVIMPORTSORT", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFPVIMPORTSORT", value)
        End Set
    End Property
    Friend Property _PrefGridColorOn() As Boolean
        Get
            ' This on/off switch is stored apart from _PrefGridColor. Turning it off leaves the
            ' chosen color saved for when it is turned back on.
            Return GetSettingBoolean("PREFGRIDCOLORON", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFGRIDCOLORON", value)
        End Set
    End Property
    Friend Property _PrefSamePOLineAfterSave() As Boolean
        Get
            Return GetSettingBoolean("PREFSAMEPOLINEAFTERSAVE", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFSAMEPOLINEAFTERSAVE", value)
        End Set
    End Property
    Friend Property _PrefAutoLoadEDD542CFIfUserCannotChangeDistrict() As Boolean
        Get
            ' One of the longest keys here. The cache compares keys without regard to case, but
            ' the stored key is the upper-case literal.
            Return GetSettingBoolean("PREFAUTOLOADEDD542CFIFUSERCANNOTCHANGEDISTRICT", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFAUTOLOADEDD542CFIFUSERCANNOTCHANGEDISTRICT", value)
        End Set
    End Property
    Friend Property _PrefPOAutoSelect() As Boolean
        Get
            ' The AutoSelect and AutoSelectSearch switches are two independent keys, both
            ' defaulting to False.
            Return GetSettingBoolean("PREFPOAUTOSELECT", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFPOAUTOSELECT", value)
        End Set
    End Property
    Friend Property _PrefPOAutoSelectSearch() As Boolean
        Get
            Return GetSettingBoolean("PREFPOAUTOSELECTSEARCH", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFPOAUTOSELECTSEARCH", value)
        End Set
    End Property
    Friend Property _PrefCLAutoSelect() As Boolean
        Get
            Return GetSettingBoolean("PREFCLAUTOSELECT", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFCLAUTOSELECT", value)
        End Set
    End Property
    Friend Property _PrefCLAutoSelectSearch() As Boolean
        Get
            Return GetSettingBoolean("PREFCLAUTOSELECTSEARCH", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("PREFCLAUTOSELECTSEARCH", value)
        End Set
    End Property
    Friend Property SettingsTreeBold() As Boolean
        Get
            ' A Boolean read with the default False, independent of the two tree color settings
            ' below.
            Return GetSettingBoolean("SETTINGSTREEBOLD", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("SETTINGSTREEBOLD", value)
        End Set
    End Property
    Friend Property ucPVImportButtonDock() As Boolean
        Get
            ' Default False when nothing is saved. The PV and PO dock switches are separate keys.
            Return GetSettingBoolean("UCPVIMPORTBUTTONDOCK", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("UCPVIMPORTBUTTONDOCK", value)
        End Set
    End Property
    Friend Property ucPOImportButtonDock() As Boolean
        Get
            Return GetSettingBoolean("UCPOIMPORTBUTTONDOCK", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("UCPOIMPORTBUTTONDOCK", value)
        End Set
    End Property
    Friend Property frmChangePOPaymentsInheritAddressFromPO() As Boolean
        Get
            ' Stored as "Y" or "N" like every Boolean here. A hand-edited "Yes" would read as
            ' False.
            Return GetSettingBoolean("FRMCHANGEPOPAYMENTSINHERITADDRESSFROMPO", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("FRMCHANGEPOPAYMENTSINHERITADDRESSFROMPO", value)
        End Set
    End Property
    Friend Property __emSearchSortDescending() As Boolean
        Get
            ' The key drops the two leading underscores. Its column index counterpart,
            ' __emSearchSortColumnIndex, defaults to 0, so an unsaved sort reads as column 0 with
            ' descending False.
            Return GetSettingBoolean("EMSEARCHSORTDESCENDING", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("EMSEARCHSORTDESCENDING", value)
        End Set
    End Property
    Friend Property __emMaintSortDescending() As Boolean
        Get
            ' Same pair for the maintenance grid, under its own keys, separate from the search
            ' grid.
            Return GetSettingBoolean("EMMAINTSORTDESCENDING", False)
        End Get
        Set(ByVal value As Boolean)
            PutSettingBoolean("EMMAINTSORTDESCENDING", value)
        End Set
    End Property
    Friend Property _PrefGridColor() As Color
        Get
            ' LightYellow applies when nothing is saved or the saved ARGB is 0. A read-back
            ' LightYellow that was actually saved is an unnamed FromArgb color, not
            ' Color.LightYellow itself.
            Return GetSettingColor("PREFGRIDCOLOR", Color.LightYellow)
        End Get
        Set(ByVal value As Color)
            PutSettingColor("PREFGRIDCOLOR", value)
        End Set
    End Property
    Friend Property SettingsTreeBackColor() As Color
        Get
            ' The key is TREEBACKCOLOR, without the "SETTINGS" prefix of the property name. The
            ' default is Color.Empty, which is also what writing Empty reads back as, since Empty
            ' stores "0".
            Return GetSettingColor("TREEBACKCOLOR", Color.Empty)
        End Get
        Set(ByVal value As Color)
            PutSettingColor("TREEBACKCOLOR", value)
        End Set
    End Property
    Friend Property SettingsTreeForeColor() As Color
        Get
            ' Same rule as the back color. Color.Empty comes back for nothing saved, for a
            ' non-number, and for ARGB 0.
            Return GetSettingColor("TREEFORECOLOR", Color.Empty)
        End Get
        Set(ByVal value As Color)
            PutSettingColor("TREEFORECOLOR", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropAP() As Integer
        Get
            ' An integer that reads 0 when it is unset, blank or not a whole number. There is one
            ' key per suffix, including the extra PVImport and RCIncrease variants.
            Return GetSettingInteger("SETTINGSBATCHINFODROPAP", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPAP", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropCL() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPCL", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPCL", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropCM() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPCM", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPCM", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropLB() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPLB", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPLB", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropPO() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPPO", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPPO", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropPV() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPPV", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPPV", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropPVImport() As Integer
        Get
            ' This variant and RCIncrease below follow the same rules as the other drop settings,
            ' under their own keys.
            Return GetSettingInteger("SETTINGSBATCHINFODROPPVIMPORT", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPPVIMPORT", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropRC() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPRC", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPRC", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropRCIncrease() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPRCINCREASE", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPRCINCREASE", value)
        End Set
    End Property
    Friend Property SettingsBatchInfoDropTC() As Integer
        Get
            Return GetSettingInteger("SETTINGSBATCHINFODROPTC", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("SETTINGSBATCHINFODROPTC", value)
        End Set
    End Property
    Friend Property __emSearchSortColumnIndex() As Integer
        Get
            ' A column index saved as an integer. Nothing here checks it against the grid's column
            ' count, so a grid with fewer columns can still receive a larger saved index.
            Return GetSettingInteger("EMSEARCHSORTCOLUMNINDEX", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("EMSEARCHSORTCOLUMNINDEX", value)
        End Set
    End Property
    Friend Property __emMaintSortColumnIndex() As Integer
        Get
            Return GetSettingInteger("EMMAINTSORTCOLUMNINDEX", 0)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("EMMAINTSORTCOLUMNINDEX", value)
        End Set
    End Property
    Friend Property __emSearchFrozenColumnHeaderIndex() As Integer
        Get
            ' The default is -1, not 0. An unset or unparsable value reads as -1, which no column
            ' index can be, while 0 is a real first column.
            Return GetSettingInteger("EMSEARCHFROZENCOLUMNHEADERINDEX", -1)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("EMSEARCHFROZENCOLUMNHEADERINDEX", value)
        End Set
    End Property
    Friend Property __emMaintFrozenColumnHeaderIndex() As Integer
        Get
            ' The maintenance grid has its own frozen-column key, with the same -1 default.
            Return GetSettingInteger("EMMAINTFROZENCOLUMNHEADERINDEX", -1)
        End Get
        Set(ByVal value As Integer)
            PutSettingInteger("EMMAINTFROZENCOLUMNHEADERINDEX", value)
        End Set
    End Property
#End Region

#Region " Reuse Values And Folders"

    ' Last batch, invoice description and invoice date entered (offered again when the reuse
    ' preferences are on), and the folders last used for imports and exports.

    Friend Property SettingsPOPaymentHideC() As String
        Get
            ' Kept as text with the default "False", not through GetSettingBoolean. The value is
            ' exactly the string the caller wrote, and writing Nothing makes it read "" for the
            ' rest of the run instead of "False".
            Return GetSettingString("SETTINGSPOPAYMENTHIDEC", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEC", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideF() As String
        Get
            ' Each letter suffix (C, F, L, N, O, P, R) has its own key. The getters compare
            ' nothing, so any text, e.g. "True" or "Y", comes back as written.
            Return GetSettingString("SETTINGSPOPAYMENTHIDEF", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEF", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideL() As String
        Get
            Return GetSettingString("SETTINGSPOPAYMENTHIDEL", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEL", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideN() As String
        Get
            Return GetSettingString("SETTINGSPOPAYMENTHIDEN", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEN", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideO() As String
        Get
            Return GetSettingString("SETTINGSPOPAYMENTHIDEO", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEO", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideP() As String
        Get
            Return GetSettingString("SETTINGSPOPAYMENTHIDEP", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDEP", value)
        End Set
    End Property
    Friend Property SettingsPOPaymentHideR() As String
        Get
            Return GetSettingString("SETTINGSPOPAYMENTHIDER", "False")
        End Get
        Set(ByVal value As String)
            PutSettingString("SETTINGSPOPAYMENTHIDER", value)
        End Set
    End Property
    Friend Property ReuseBatch() As String
        Get
            ' Saved only once FlushSettings has run. Before that, the last batch exists only in
            ' _SettingsWritten and is lost if the process ends.
            Return GetSettingString("REUSEBATCH", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("REUSEBATCH", value)
        End Set
    End Property
    Friend Property ReuseInvoice() As String
        Get
            ' Free text, returned as stored. An empty description written here reads back as "".
            Return GetSettingString("REUSEINVOICE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("REUSEINVOICE", value)
        End Set
    End Property
    Friend Property ReuseBatchIP() As String
        Get
            ' The IP reuse values are kept under their own keys, next to the plain ReuseBatch and
            ' ReuseInvoice.
            Return GetSettingString("REUSEBATCHIP", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("REUSEBATCHIP", value)
        End Set
    End Property
    Friend Property ReuseInvoiceIP() As String
        Get
            Return GetSettingString("REUSEINVOICEIP", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("REUSEINVOICEIP", value)
        End Set
    End Property
    Friend Property _RCImportFolder() As String
        Get
            ' A folder path kept as text, "" when unset. Nothing here checks that the folder still
            ' exists when it is read back.
            Return GetSettingString("RCIMPORTFOLDER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("RCIMPORTFOLDER", value)
        End Set
    End Property
    Friend Property _PVExportFolder() As String
        Get
            Return GetSettingString("PVEXPORTFOLDER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("PVEXPORTFOLDER", value)
        End Set
    End Property
    Friend Property _PVExportFilename() As String
        Get
            ' The file name is saved apart from _PVExportFolder. Either one can be set while the
            ' other is blank.
            Return GetSettingString("PVEXPORTFILENAME", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("PVEXPORTFILENAME", value)
        End Set
    End Property
    Friend Property _PVImportFolder() As String
        Get
            ' The import and export folders use distinct keys, so each keeps its own last
            ' location.
            Return GetSettingString("PVIMPORTFOLDER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("PVIMPORTFOLDER", value)
        End Set
    End Property
    Friend Property _POImportFolder() As String
        Get
            Return GetSettingString("POIMPORTFOLDER", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("POIMPORTFOLDER", value)
        End Set
    End Property
    Friend Property ReuseInvoiceDate() As Date
        Get
            ' Goes through the CCYYMMDD date helpers and has no default of its own. Assigning a
            ' date here queues its eight-character form, and reading it back in the same run
            ' re-parses that form.
            Return GetSettingDate("REUSEINVOICEDATE")
        End Get
        Set(ByVal value As Date)
            PutSettingDate("REUSEINVOICEDATE", value)
        End Set
    End Property
    Friend Property ReuseInvoiceDateIP() As Date
        Get
            ' The IP variant has its own key, so the two reuse dates are remembered separately.
            Return GetSettingDate("REUSEINVOICEDATEIP")
        End Get
        Set(ByVal value As Date)
            PutSettingDate("REUSEINVOICEDATEIP", value)
        End Set
    End Property
#End Region

#Region " Form And Grid Layouts"

    ' Window bounds ("left,top,width,height") and grid column widths of the forms that keep
    ' their layout; SetupColumnsLocSize/SaveColumnWidthsLocSize and SetupFormLocSize/SaveFormLocSize
    ' read and write them.

    Friend Property frmEDD542EDLocSize() As String
        Get
            ' Stored and returned as one string; this module never splits it into numbers. Unlike
            ' the Point and Size properties below, its format is kept entirely by the code that
            ' reads and writes it.
            Return GetSettingString("FRMEDD542EDLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMEDD542EDLOCSIZE", value)
        End Set
    End Property
    Friend Property frmChangePCL020LocSize() As String
        Get
            Return GetSettingString("FRMCHANGEPCL020LOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMCHANGEPCL020LOCSIZE", value)
        End Set
    End Property
    Friend Property frmEDD542CFLocSize() As String
        Get
            Return GetSettingString("FRMEDD542CFLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMEDD542CFLOCSIZE", value)
        End Set
    End Property
    Friend Property frmImportPVLocSize() As String
        Get
            Return GetSettingString("FRMIMPORTPVLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMIMPORTPVLOCSIZE", value)
        End Set
    End Property
    Friend Property frmMessageLocSize() As String
        Get
            ' "" when no layout has been saved. The text is whatever was last assigned, since no
            ' parsing happens here.
            Return GetSettingString("FRMMESSAGELOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMMESSAGELOCSIZE", value)
        End Set
    End Property
    Friend Property frmPOInfoLocSize() As String
        Get
            Return GetSettingString("FRMPOINFOLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMPOINFOLOCSIZE", value)
        End Set
    End Property
    Friend Property frmPCL020LocSize() As String
        Get
            Return GetSettingString("FRMPCL020LOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMPCL020LOCSIZE", value)
        End Set
    End Property
    Friend Property _frmSearchStatusLocation() As String
        Get
            ' Kept as text, while _PreferencesFormLocation and _frmDisplayedMessagesLocation are
            ' stored as Points through the integer-list helpers.
            Return GetSettingString("FRMSEARCHSTATUSLOCATION", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMSEARCHSTATUSLOCATION", value)
        End Set
    End Property
    Friend Property VendorAddressFormLocSize() As String
        Get
            Return GetSettingString("VENDORADDRESSFORMLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("VENDORADDRESSFORMLOCSIZE", value)
        End Set
    End Property
    Friend Property frmPCL010LocSize() As String
        Get
            Return GetSettingString("FRMPCL010LOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMPCL010LOCSIZE", value)
        End Set
    End Property
    Friend Property frmPOPaymentsXLocSize() As String
        Get
            Return GetSettingString("FRMPOPAYMENTSXLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMPOPAYMENTSXLOCSIZE", value)
        End Set
    End Property
    Friend Property frmViewFilesQuickLocSize() As String
        Get
            Return GetSettingString("FRMVIEWFILESQUICKLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMVIEWFILESQUICKLOCSIZE", value)
        End Set
    End Property
    Friend Property frmAAUPDTlocsize() As String
        Get
            ' The property name ends in lower-case "locsize", but the key is upper case. That does
            ' not matter to the case-insensitive cache, and the stored key is the literal shown.
            Return GetSettingString("FRMAAUPDTLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMAAUPDTLOCSIZE", value)
        End Set
    End Property
    Friend Property frmChangePOPaymentsXLocSize() As String
        Get
            Return GetSettingString("FRMCHANGEPOPAYMENTSXLOCSIZE", "")
        End Get
        Set(ByVal value As String)
            PutSettingString("FRMCHANGEPOPAYMENTSXLOCSIZE", value)
        End Set
    End Property
    Friend Property frmMessageColumnWidths() As Integer()
        Get
            ' Parsed into a new array on every get. Changing an element of the returned array
            ' saves nothing; the array has to be assigned back through the setter. Nothing is
            ' returned when no widths are saved.
            Return GetSettingIntegers("FRMMESSAGECOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            ' Assigning Nothing or an empty array stores "", and both read back as Nothing. A
            ' width that failed to parse in a saved list comes back as 0.
            PutSettingIntegers("FRMMESSAGECOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmPOInfoPaymentsColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMPOINFOPAYMENTSCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMPOINFOPAYMENTSCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmPCL020ColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMPCL020COLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMPCL020COLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property VendorAddressFormColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("VENDORADDRESSFORMCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("VENDORADDRESSFORMCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmPCL010ColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMPCL010COLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMPCL010COLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmPOPaymentsXPaymentsColumnWidths() As Integer()
        Get
            ' The payments grid and the detail grid of the same form use two separate keys, so
            ' each grid keeps its own list of widths.
            Return GetSettingIntegers("FRMPOPAYMENTSXPAYMENTSCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMPOPAYMENTSXPAYMENTSCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmPOPaymentsXDetailColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMPOPAYMENTSXDETAILCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMPOPAYMENTSXDETAILCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmViewFilesQuickColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMVIEWFILESQUICKCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMVIEWFILESQUICKCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmImportPVColumnWidths() As Integer()
        Get
            Return GetSettingIntegers("FRMIMPORTPVCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMIMPORTPVCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property frmAAUPDTColumnWidths() As Integer()
        Get
            ' The number of widths is whatever was saved. If the grid now has a different column
            ' count, the array length will not match it.
            Return GetSettingIntegers("FRMAAUPDTCOLUMNWIDTHS")
        End Get
        Set(ByVal value As Integer())
            PutSettingIntegers("FRMAAUPDTCOLUMNWIDTHS", value)
        End Set
    End Property
    Friend Property _PreferencesFormLocation() As Point
        Get
            ' Point.Empty when unset. A window saved at (0,0) reads back the same as one never
            ' saved.
            Return GetSettingPoint("PREFERENCESFORMLOCATION")
        End Get
        Set(ByVal value As Point)
            PutSettingPoint("PREFERENCESFORMLOCATION", value)
        End Set
    End Property
    Friend Property _frmDisplayedMessagesLocation() As Point
        Get
            Return GetSettingPoint("FRMDISPLAYEDMESSAGESLOCATION")
        End Get
        Set(ByVal value As Point)
            PutSettingPoint("FRMDISPLAYEDMESSAGESLOCATION", value)
        End Set
    End Property
    Friend Property _frmDisplayedMessagesSize() As Size
        Get
            ' Stored as "width,height" under its own key, apart from the location, so a position
            ' can be saved without a size or the other way round.
            Return GetSettingSize("FRMDISPLAYEDMESSAGESSIZE")
        End Get
        Set(ByVal value As Size)
            PutSettingSize("FRMDISPLAYEDMESSAGESSIZE", value)
        End Set
    End Property
    Friend Property _frmDisplayedMessagesFontSize() As Single
        Get
            ' Reads 0 when unset or unparsable. A saved size is written with the invariant "."
            ' separator, e.g. 9.75 becomes "9.75".
            Return GetSettingSingle("FRMDISPLAYEDMESSAGESFONTSIZE", 0)
        End Get
        Set(ByVal value As Single)
            PutSettingSingle("FRMDISPLAYEDMESSAGESFONTSIZE", value)
        End Set
    End Property
#End Region

End Module
