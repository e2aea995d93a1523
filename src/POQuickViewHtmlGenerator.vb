''' <summary>
''' Builds a standalone HTML page for the PO/REQ quick view. POQuickViewHtmlTemplate holds the font
''' sizes, and POQuickViewHtmlGenerator's shared constructor fills one shared template from
''' UserSecurityManager.USERSEC_POQVLO once, before any call reads it. CreatePOQuickViewHtml calls
''' GlobalServerCalls.GetPOQuickViewData and then reads _POQuickViewHasData and _POQuickViewText. It
''' sends each text record, by Type and SubType, into one of six buffers, dropping the record when
''' the matching _POQuickViewInfo flag is False. Each buffer that is not blank becomes an
''' HTML-encoded preformatted block under a style sheet built from the template, and with no data
''' the method returns Nothing.
''' </summary>
Public Class POQuickViewHtmlTemplate

    ''' <summary>
    ''' Body font size in pixels. The other six values are percentages of it, because each styled
    ''' class inherits the body size, so with the defaults the title is 15 × 115% = 17.25px.
    ''' </summary>
    Public Property BaseFontSizeInPx As Integer = 15
    Public Property TitleFontPct As Integer = 115
    Public Property HeaderFontPct As Integer = 105
    Public Property Section1FontPct As Integer = 100
    Public Property Section2FontPct As Integer = 100
    Public Property Section3FontPct As Integer = 100
    Public Property V1V2FontPct As Integer = 105
End Class

Public Class POQuickViewHtmlGenerator
    ''' <summary>
    ''' One template shared by every call. Only the shared constructor sets its values, and nothing
    ''' later in this class changes them.
    ''' </summary>
    Private Shared _template As New POQuickViewHtmlTemplate
    ''' <summary>
    ''' Every member is Shared, and this private constructor keeps the class from being
    ''' instantiated.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Runs once, before the class is first used. On Error Resume Next makes each assignment stand
    ''' alone: if reading one setting raises an error, that property keeps its template default and
    ''' the following lines still run.
    ''' </summary>
    Shared Sub New()
        'populate template settings from User settings file
        On Error Resume Next
        With _template
            .BaseFontSizeInPx = UserSecurityManager.USERSEC_POQVLO.BaseFontSizeInPx
            .TitleFontPct = UserSecurityManager.USERSEC_POQVLO.TitleFontPct
            .HeaderFontPct = UserSecurityManager.USERSEC_POQVLO.HeaderFontPct
            .Section1FontPct = UserSecurityManager.USERSEC_POQVLO.Section1FontPct
            .Section2FontPct = UserSecurityManager.USERSEC_POQVLO.Section2FontPct
            .Section3FontPct = UserSecurityManager.USERSEC_POQVLO.Section3FontPct
            .V1V2FontPct = UserSecurityManager.USERSEC_POQVLO.V1V2FontPct
        End With
    End Sub

    ''' <summary>
    ''' Returns the page as a string, or Nothing when _POQuickViewHasData is False after the server
    ''' call. inpMain is changed in place, since its save location may be filled in and its text
    ''' cleared. msgOut goes ByRef straight to GetPOQuickViewData, so whatever that call writes into
    ''' it reaches the caller.
    ''' </summary>
    Public Shared Function CreatePOQuickViewHtml(ByRef inpMain As TELTANORSystem.TELTANORInstaPrint, PONumber As String, POSelectedDist As String, POSelectedFY As String, REQNumber As String, ByRef msgOut As String) As String
        Dim sbHTML As New System.Text.StringBuilder
        Dim intX As Integer
        ' These two flags turn True at the first record of Type 02 or Type 03, so the leading
        ' blank line of each of those sections is added only once.
        Dim bItemSummary As Boolean = False
        Dim pbAcctSummary As Boolean = False

        ' A save location that is Nothing, empty or all spaces is replaced with the temp folder
        ' under the user's data path, ending in a backslash.
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim = "" Then
            inpMain.FileSaveLocation = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\"
        End If

        ' Nothing is taken from a return value here. The method reads _POQuickViewHasData,
        ' _POQuickViewText and _POQuickViewInfo after this call.
        Call GlobalServerCalls.GetPOQuickViewData(EntryPoint._MySocketProxy, PONumber, POSelectedDist, POSelectedFY, REQNumber, msgOut)
        If _POQuickViewHasData Then
            ' Cleared only when data exists, so a lookup with no data leaves inpMain's text as it
            ' was.
            inpMain.ClearText()
            intX = 0

            'setup HTML
            With sbHTML
                .AppendLine("<!DOCTYPE html>")
                .AppendLine("<html>")
                .AppendLine("<head>")
                .AppendLine("<style>")

                .AppendLine("body {")
                .AppendLine("font-family: monospace;")
                .AppendLine("text-align: center;")
                .AppendLine($"font-size: {_template.BaseFontSizeInPx}px;")
                .AppendLine("}")

                .AppendLine(".qvtitle{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine("font-weight: bold;")
                .AppendLine($"font-size: {_template.TitleFontPct}%;")
                .AppendLine("}")

                .AppendLine(".v1v2{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.V1V2FontPct}%;")
                .AppendLine("}")

                .AppendLine(".header{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.HeaderFontPct}%;")
                .AppendLine("}")

                .AppendLine(".section1{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section1FontPct}%;")
                .AppendLine("}")

                .AppendLine(".section2{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section2FontPct}%;")
                .AppendLine("}")

                .AppendLine(".section3{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section3FontPct}%;")
                .AppendLine("}")

                ' Inline-block lets each pre shrink to its widest line, so the body's text-align:
                ' center centers the whole block, while text-align: left keeps the monospace
                ' columns lined up inside it.
                .AppendLine(".qvtitle, .v1v2, .header, .section1, .section2, .section3 {")
                .AppendLine("display: inline-block;")
                .AppendLine("text-align: left;")
                .AppendLine("}")

                .AppendLine("</style>")
                .AppendLine("</head>")
                .AppendLine("<body>")

            End With

            ' There is one buffer per output block. sbPhoneInfo becomes section1 and takes both
            ' vendor phone (01/06) and shipping (01/07) records, and sbHeaderSM gathers the V1/V2
            ' header lines.
            Dim sbPhoneInfo As New System.Text.StringBuilder
            Dim sbHeaderInfo As New System.Text.StringBuilder
            Dim sbItemInfo As New System.Text.StringBuilder
            Dim sbAcctInfo As New System.Text.StringBuilder
            Dim sbTitle As New System.Text.StringBuilder
            Dim sbHeaderSM As New System.Text.StringBuilder
            ' Each turns True after the first item data line or account header label is written,
            ' so every later one is preceded by a blank line. Three items give: item, blank, item,
            ' blank, item.
            Dim bItemInfoData As Boolean = False
            Dim bAcctInfoData As Boolean = False
            Dim strTitle As String
            Dim strHeader As String
            Dim strSection1 As String
            Dim strSection2 As String
            Dim strSection3 As String
            Dim strV1V2 As String

            'loop thru data returned from server
            For intX = 0 To UBound(_POQuickViewText)
                ' The title is fixed text. This record's own Text is never used; only its presence
                ' adds the title.
                If _POQuickViewText(intX).Type = "01" And _POQuickViewText(intX).SubType = "00" Then
                    If _POQuickViewInfo.HeaderInfoHeaderLabels Then 'print title
                        sbTitle.AppendLine("PO/REQ Quick View")
                        sbTitle.AppendLine("")
                    End If
                End If
                If _POQuickViewText(intX).Type = "01" And _POQuickViewText(intX).SubType = "01" Then
                    If _POQuickViewInfo.HeaderInfoHeader Then
                        ' V1 and V2 lines go to their own buffer, which is written as a separate
                        ' block above the main header.
                        If _POQuickViewText(intX).SpecialSubType = "V1" Or
                        _POQuickViewText(intX).SpecialSubType = "V2" Then
                            sbHeaderSM.AppendLine(_POQuickViewText(intX).Text)
                        Else
                            sbHeaderInfo.AppendLine(_POQuickViewText(intX).Text)
                        End If
                    End If
                End If
                If _POQuickViewText(intX).Type = "01" And _POQuickViewText(intX).SubType = "06" Then
                    If _POQuickViewInfo.HeaderInfoVendorPhone Then
                        sbPhoneInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If
                If _POQuickViewText(intX).Type = "01" And _POQuickViewText(intX).SubType = "07" Then
                    If _POQuickViewInfo.HeaderInfoVendorShippingInfo Then
                        sbPhoneInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If
                ' This blank line is added at the first Type 02 record whatever the item flags
                ' are. If every item flag is False, the buffer holds only this line break,
                ' IsNullOrWhiteSpace treats it as empty, and section2 is left out.
                If bItemSummary = False Then
                    If _POQuickViewText(intX).Type = "02" Then
                        sbItemInfo.AppendLine("")
                        bItemSummary = True
                    End If
                End If
                If _POQuickViewText(intX).Type = "02" And _POQuickViewText(intX).SubType = "00" Then
                    If _POQuickViewInfo.ItemInfoHeaderLabels Then
                        sbItemInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If
                If _POQuickViewText(intX).Type = "02" And _POQuickViewText(intX).SubType = "01" Then
                    If _POQuickViewInfo.ItemInfoItemData Then
                        If bItemInfoData Then sbItemInfo.AppendLine("")
                        sbItemInfo.AppendLine(_POQuickViewText(intX).Text)
                        bItemInfoData = True
                    End If
                End If

                If _POQuickViewText(intX).Type = "02" And _POQuickViewText(intX).SubType = "02" Then
                    If _POQuickViewInfo.ItemInfoItemAccount Then
                        sbItemInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If

                If _POQuickViewText(intX).Type = "02" And _POQuickViewText(intX).SubType = "03" Then
                    If _POQuickViewInfo.ItemInfoItemDesc Then
                        sbItemInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If

                If _POQuickViewText(intX).Type = "02" And _POQuickViewText(intX).SubType = "04" Then
                    If _POQuickViewInfo.ItemInfoItemReceipt Then
                        sbItemInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If

                ' Same once-only leading blank line for the account summary, with the same effect
                ' on section3 when both account flags are False.
                If pbAcctSummary = False Then
                    If _POQuickViewText(intX).Type = "03" Then
                        sbAcctInfo.AppendLine("")
                        pbAcctSummary = True
                    End If
                End If

                If _POQuickViewText(intX).Type = "03" And _POQuickViewText(intX).SubType = "00" Then
                    If _POQuickViewInfo.AcctSumHeaderLabels Then
                        If bAcctInfoData Then sbAcctInfo.AppendLine("")
                        sbAcctInfo.AppendLine(_POQuickViewText(intX).Text)
                        bAcctInfoData = True
                    End If
                End If
                If _POQuickViewText(intX).Type = "03" And _POQuickViewText(intX).SubType = "01" Then
                    If _POQuickViewInfo.AcctSumItemAccount Then
                        sbAcctInfo.AppendLine(_POQuickViewText(intX).Text)
                    End If
                End If

            Next

            strTitle = sbTitle.ToString()
            strHeader = sbHeaderInfo.ToString()
            strSection1 = sbPhoneInfo.ToString()
            strSection2 = sbItemInfo.ToString()
            strSection3 = sbAcctInfo.ToString()
            strV1V2 = sbHeaderSM.ToString()

            'next add sections to html string considering if there is data in each section or not
            ' nothing is added to the HTML if there is nothing for a section
            If Not String.IsNullOrWhiteSpace(strTitle) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""qvtitle"">")
                    ' HtmlEncode turns <, > and & in the record text into entities, so they show
                    ' as text and are not read as tags. Line breaks are kept, and the pre element
                    ' displays them.
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strTitle))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If

            ' V1/V2 lines are written before the main header even though both come from Type 01
            ' SubType 01 records.
            If Not String.IsNullOrWhiteSpace(strV1V2) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""v1v2"">")
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strV1V2))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If

            If Not String.IsNullOrWhiteSpace(strHeader) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""header"">")
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strHeader))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If

            If Not String.IsNullOrWhiteSpace(strSection1) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""section1"">")
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strSection1))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If
            If Not String.IsNullOrWhiteSpace(strSection2) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""section2"">")
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strSection2))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If
            If Not String.IsNullOrWhiteSpace(strSection3) Then
                With sbHTML
                    .AppendLine("<div>")
                    .AppendLine("<pre Class = ""section3"">")
                    .AppendLine(System.Net.WebUtility.HtmlEncode(strSection3))
                    .AppendLine("</pre>")
                    .AppendLine("</div>")
                End With
            End If

            With sbHTML
                .AppendLine("</body>")
                .AppendLine("</html>")
            End With

            Return sbHTML.ToString()
        Else 'NO DATA RETURNED FROM SERVER
            ' No page is built. The caller gets Nothing, and inpMain's text is left untouched.
            Return Nothing
        End If

    End Function

End Class
