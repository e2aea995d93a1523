' Fetches vendor data from the GLD server over the shared socket proxy and parses the fixed-width
' replies into public fields that other forms read. Three request methods each pair with a reply
' handler: Search with ProcessVendorSearch for the vendor record, SearchAddlAddresses with
' ProcessAddlAddressSearch for extra addresses, and GetVendorSecurity with ProcessVendorSecurity
' for 1099 preset flags and messages. Each request waits on the global __ServerCallInProgress
' gate, attaches its handler and HandleTimeout to _SCB, sends the command, then pumps
' Application.DoEvents until the handler or the timeout clears _IsSearching and _IsProcessing. The
' handler detaches itself and parses the reply, and the request's Finally releases the gate.
' ProcessAddlAddressSearch copies the remit address from _SearchData, so the address it uses is
' the one from the last Search.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.Databases.GLDSYS

''' <summary>
''' Holds one request at a time per instance; the instance flags below and the shared gate keep this
''' instance's requests from overlapping.
''' </summary>
Public Class VendorInfo

    ''' <summary>
    ''' Command and option codes sent to task GLD.GLD.GENERAL; the reply handlers match incoming
    ''' headers against the same codes, 52 with 01 for the vendor record, 52 with 11 for security
    ''' data and 50 with 04 for additional addresses.
    ''' </summary>
    Const C_CMD_VENDOR As String = "52"
    Const C_CMD_ADDLADDR As String = "50"
    Const C_OPTION_ADDLADDR As String = "04"
    Const C_OPTION_RECORD As String = "01"
    Const C_OPTION_SECURITY As String = "11"

    ''' <summary>
    ''' _IsSearching is true from sending a request until its reply handler starts or HandleTimeout
    ''' runs; _IsProcessing is true while a handler parses the reply. The request methods spin on
    ''' both, so they stay in their loops until one of those clears them.
    ''' </summary>
    Private _IsSearching As Boolean = False
    Private _IsUpdating As Boolean = False
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Backing field of VendorAddress; ProcessAddlAddressSearch hands it to the form for the
    ''' selected node once addresses arrive.
    ''' </summary>
    Private strVendorAddress As String

    ''' <summary>
    ''' Filled by ProcessVendorSearch, reset to its default before each Search and on a parse error,
    ''' and read by ProcessAddlAddressSearch for address slot 0.
    ''' </summary>
    Public _SearchData As VendorRecord
    ''' <summary>
    ''' Slot 0 holds the remit address copied from _SearchData (left at its default for the CM and
    ''' LB nodes); slots 1 onward hold the server's address records.
    ''' </summary>
    Public _AddlAddressData() As AddlAddressRecord
    ''' <summary>
    ''' Eleven 30-character messages, indices 0 to 10, parsed by ProcessVendorSecurity.
    ''' </summary>
    Public _VendorMsg() As VendorSecurityMessage
    ''' <summary>
    ''' Eighteen one-character flags, indices 0 to 17, parsed by ProcessVendorSecurity.
    ''' </summary>
    Public _Vendor1099Preset() As Vendor1099Preset
    ''' <summary>
    ''' Set to 1 when a vendor record is found; ProcessAddlAddressSearch leaves it at 0.
    ''' </summary>
    Public _RecordCount As Integer = 0
    ''' <summary>
    ''' Set True at each end of a search, including a timeout; nothing in this class sets it False.
    ''' </summary>
    Public _SearchIsDone As Boolean = True

    Public Property VendorAddress() As String
        Get
            VendorAddress = strVendorAddress
        End Get
        Set(ByVal value As String)
            strVendorAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Runs when the server does not answer: detaches every reply handler, and removing one that is
    ''' not attached does nothing. Clearing both flags ends the wait loops in whichever request
    ''' method is spinning, so its Finally can release __ServerCallInProgress.
    ''' </summary>
    Private Sub HandleTimeout(sender As Object)
        ' Errors while detaching are swallowed so the flags below are still reset.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSearch
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSecurity
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddlAddressSearch
        Catch ex As Exception
        End Try
        Try
            ' The timeout handler detaches itself; the request's Finally removes it again, which
            ' has no further effect.
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try
        _IsSearching = False
        _IsProcessing = False
        _SearchIsDone = True
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
    End Sub

    ''' <summary>
    ''' Sends strCommand/strOption with payload strMsg and blocks, pumping the message loop, until
    ''' ProcessVendorSearch or HandleTimeout clears the flags; the result is left in _SearchData.
    ''' Errors are written to the console instead of being raised.
    ''' </summary>
    Protected Friend Sub Search(strMsg As String, strCommand As String, strOption As String)

        ' Used only for logging; e.g. command 52, option 01 and message 01123456 give
        ' "VendorInfo.Search GLD.GLD.GENERAL.52.01.00 01123456".
        Dim strCallType As String = "VendorInfo.Search GLD.GLD.GENERAL." & strCommand & "." & strOption & ".00 " & strMsg
        ' A search started while this instance's own call waits returns at once, before the Try,
        ' whose Finally would clear that call's flags.
        If __ServerCallInProgress AndAlso (_IsSearching OrElse _IsProcessing) Then Exit Sub
        Try
            If __ServerCallInProgress Then
                ' With DontWaitForServer set, a busy gate means no command is sent and _SearchData
                ' keeps its earlier value.
                If DontWaitForServer Then
                    Exit Sub
                End If
                ServerCallInProgressLogger(strCallType & " waiting for an in-progress server call to complete", False, True)
                ' Busy-waits on the shared gate; DoEvents lets the other call's reply and timeout
                ' events run so the gate can clear.
                While __ServerCallInProgress
                    Application.DoEvents()
                End While
                ServerCallInProgressLogger(strCallType & " is OK to continue", False, True)
            End If

            ' Claims the gate before anything is sent, so other request methods wait or return
            ' early.
            __ServerCallInProgress = True
            ServerCallInProgressLogger(strCallType, True, False)
            ' Caching mode and record reset come before the handler is attached and the command
            ' sent, so the records the handler reads are gathered after this point.
            _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
            _SCB.ResetRecords()
            ' Both handlers are attached before SendCommand, so a fast reply or timeout still
            ' finds them in place.
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSearch
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsSearching = True
            UpdateSearchStatus()

            ' Assigning Nothing to a structure resets every field to its default, so a reply that
            ' finds no vendor leaves an empty record, not the previous vendor.
            _SearchData = Nothing
            Dim CIBECS As New ServerTaskInfo("GLD", "GLD", "GENERAL")
            With CIBECS
                _MySocketProxy.SendCommand(CIBECS, New ServerCommandInfo(CIBECS, strCommand, strOption, "00", "Y", strMsg))
            End With

            ' The first loop ends when the handler starts (it clears _IsSearching), the second
            ' when it has finished parsing; HandleTimeout clears both.
            While _IsSearching
                Application.DoEvents()
            End While

            ' ProcessVendorSearch only acts on a 52/01 reply, so these loops end on such a reply
            ' or on HandleTimeout.
            While _IsProcessing
                Application.DoEvents()
            End While

        Catch ex As Exception
            Console.WriteLine("VendorInfo.Search error: " & ex.Message)
        Finally
            ' Runs on every exit from the Try, including the early DontWaitForServer return and
            ' errors; only the timeout handler is removed here because ProcessVendorSearch
            ' detaches itself.
            _IsSearching = False             'allow the end of the search
            _IsProcessing = False
            _SearchIsDone = True
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strCallType, False, False)
        End Try
        UpdateSearchStatus()
    End Sub

    ''' <summary>
    ''' Reply handler for Search. It acts only on a reply whose trimmed task parts plus command and
    ''' option spell GLD.GLD.GENERAL.52.01; any other reply passes through and the handler stays
    ''' attached. A match is parsed from the first cached record by fixed 1-based offsets into
    ''' _SearchData.
    ''' </summary>
    Protected Friend Sub ProcessVendorSearch(ByVal sender As Object, _
                    ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                    ByVal strInfo As String, _
                    ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strCallType As String = "GLD.GLD.GENERAL." & C_CMD_VENDOR & "." & C_OPTION_RECORD
        ' Only the three task parts are trimmed; command and option must match exactly.
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = strCallType Then
            If MH.strCmd = C_CMD_VENDOR Then
                If MH.strOption = C_OPTION_RECORD Then
                    Try
                        'there's probably a lot of other vendor info here that we don't need for now
                        RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSearch
                        ' Clearing _IsSearching releases Search's first wait loop, while
                        ' _IsProcessing holds it in the second until parsing ends.
                        _IsProcessing = True             'min processing has begun
                        _IsSearching = False
                        UpdateSearchStatus()
                        Dim rsRecords As String() = _SCB.Records

                        ' No cached record means the vendor number was not found; each form whose
                        ' mode matches below is told so, and _SearchData stays the default set by
                        ' Search.
                        If rsRecords(LBound(rsRecords)) Is Nothing Then
                            If _PVMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                                _PVData(TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE, Nothing).DisplayStatus("Vendor number doesn't exist")
                            End If

                            If _TCMode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                                frmTCInfo.DisplayStatus("Vendor number doesn't exist")
                            End If

                            If _CMMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                                frmCMInfo.DisplayStatus("Vendor number doesn't exist")
                            End If

                            If _LBMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                                frmLBInfo.DisplayStatus("Vendor number doesn't exist")
                            End If

                            ' Exit Sub inside the Try still runs the Finally below, which clears
                            ' the flags again.
                            _IsProcessing = False
                            _SearchIsDone = True
                            UpdateSearchStatus()
                            Exit Sub
                        Else
                            ' Offsets are 1-based character positions; e.g. Mid(r, 3, 6) is
                            ' characters 3 to 8, the vendor number after the 2-character district,
                            ' and the name then starts at 9. Mid returns a shorter or empty string
                            ' when the record ends early, so a short record leaves trailing fields
                            ' blank instead of failing.
                            _RecordCount = 1
                            _SearchData.District = Mid(rsRecords(0), 1, 2)
                            _SearchData.VendorNumber = Mid(rsRecords(0), 3, 6)
                            _SearchData.VendorName = Mid(rsRecords(0), 9, 30)
                            _SearchData.VendorAddress1 = Mid(rsRecords(0), 39, 30)
                            _SearchData.VendorAddress2 = Mid(rsRecords(0), 69, 30)
                            _SearchData.VendorAddress3 = Mid(rsRecords(0), 99, 30)
                            _SearchData.VendorCity = Mid(rsRecords(0), 129, 18)
                            _SearchData.VendorState = Mid(rsRecords(0), 147, 2)
                            _SearchData.VendorZipcode = Mid(rsRecords(0), 149, 10)
                            _SearchData.RemitName = Mid(rsRecords(0), 159, 30)
                            _SearchData.RemitAddress1 = Mid(rsRecords(0), 189, 30)
                            _SearchData.RemitAddress2 = Mid(rsRecords(0), 219, 30)
                            _SearchData.RemitAddress3 = Mid(rsRecords(0), 249, 30)
                            _SearchData.RemitCity = Mid(rsRecords(0), 279, 18)
                            _SearchData.RemitState = Mid(rsRecords(0), 297, 2)
                            _SearchData.RemitZipcode = Mid(rsRecords(0), 299, 10)
                            _SearchData.Flag1099 = Mid(rsRecords(0), 309, 1)
                            ' Positions 310 to 350 and 353 to 422 are read by the VE_ fields
                            ' further down.
                            _SearchData.Deleted = Mid(rsRecords(0), 351, 1)
                            _SearchData.Preset1099 = Mid(rsRecords(0), 352, 1)
                            ' The rates stay as their raw 4-character text; nothing here converts
                            ' them to numbers.
                            _SearchData.DiscountRate = Mid(rsRecords(0), 423, 4)
                            _SearchData.UseTaxRate1 = Mid(rsRecords(0), 439, 4)
                            _SearchData.UseTaxRate2 = Mid(rsRecords(0), 443, 4)
                            _SearchData.Type = Mid(rsRecords(0), 487, 2)
                            _SearchData.MessageFlag = Mid(rsRecords(0), 541, 1)
                            _SearchData.UTFlag = Mid(rsRecords(0), 542, 1)
                            _SearchData.AddlAddressCount = Mid(rsRecords(0), 1653, 4)

                            ' The remaining fields follow in offset order, each width matching the
                            ' gap to the next offset; e.g. VE_ID_NO takes 311 to 320 and
                            ' VE_1099_NAME starts at 321.
                            _SearchData.VE_HOLD_PYMT = Mid(rsRecords(0), 310, 1)
                            _SearchData.VE_ID_NO = Mid(rsRecords(0), 311, 10)
                            _SearchData.VE_1099_NAME = Mid(rsRecords(0), 321, 30)
                            _SearchData.VE_CONTACT = Mid(rsRecords(0), 353, 20)
                            _SearchData.VE_PHONE_AC = Mid(rsRecords(0), 373, 3)
                            _SearchData.VE_PHONE_NO = Mid(rsRecords(0), 376, 7)
                            _SearchData.VE_COMMENT = Mid(rsRecords(0), 383, 30)
                            _SearchData.VE_RATING = Mid(rsRecords(0), 413, 8)
                            _SearchData.VE_TERMS_TIME = Mid(rsRecords(0), 421, 2)
                            _SearchData.VE_AS_DIST = Mid(rsRecords(0), 427, 2)
                            _SearchData.VE_AS_NAME = Mid(rsRecords(0), 429, 8)
                            _SearchData.VE_AS_EXTENSION = Mid(rsRecords(0), 437, 2)
                            _SearchData.VE_U_T_OB_1 = Mid(rsRecords(0), 447, 8)
                            _SearchData.VE_U_T_SO_1 = Mid(rsRecords(0), 455, 8)
                            _SearchData.VE_U_T_OB_2 = Mid(rsRecords(0), 463, 8)
                            _SearchData.VE_U_T_SO_2 = Mid(rsRecords(0), 471, 8)
                            _SearchData.VE_REV_CASH_OB = Mid(rsRecords(0), 479, 8)
                            _SearchData.VE_CATEGORY = Mid(rsRecords(0), 489, 4)
                            _SearchData.VE_FAX_AC = Mid(rsRecords(0), 493, 3)
                            _SearchData.VE_FAX_NO = Mid(rsRecords(0), 496, 7)
                            _SearchData.VE_DATE_USED = Mid(rsRecords(0), 503, 8)
                            _SearchData.VE_AUDIT_DATE = Mid(rsRecords(0), 511, 8)
                            _SearchData.VE_AUDIT_ID = Mid(rsRecords(0), 519, 4)
                            _SearchData.VE_AUDIT_TIME = Mid(rsRecords(0), 523, 8)
                            _SearchData.VE_SSN_0 = Mid(rsRecords(0), 531, 1)
                            _SearchData.VE_SSN = Mid(rsRecords(0), 532, 9)
                            _SearchData.VE_SHIP_PCT = Mid(rsRecords(0), 543, 2)
                            _SearchData.VEE_BANK_TR_TYPE = Mid(rsRecords(0), 545, 2)
                            _SearchData.VEE_BANK_ABA_NO = Mid(rsRecords(0), 547, 10)
                            _SearchData.VEE_BANK_ACCT_NO = Mid(rsRecords(0), 557, 18)
                            _SearchData.VEE_CONT_NAME_1 = Mid(rsRecords(0), 575, 30)
                            _SearchData.VEE_CONT_NAME_2 = Mid(rsRecords(0), 605, 30)
                            _SearchData.VEE_CONT_NAME_3 = Mid(rsRecords(0), 635, 30)
                            _SearchData.VEE_CONT_TITLE_1 = Mid(rsRecords(0), 665, 30)
                            _SearchData.VEE_CONT_TITLE_2 = Mid(rsRecords(0), 695, 30)
                            _SearchData.VEE_CONT_TITLE_3 = Mid(rsRecords(0), 725, 30)
                            _SearchData.VEE_CONT_DEPT_1 = Mid(rsRecords(0), 755, 30)
                            _SearchData.VEE_CONT_DEPT_2 = Mid(rsRecords(0), 785, 30)
                            _SearchData.VEE_CONT_DEPT_3 = Mid(rsRecords(0), 815, 30)
                            ' Three contacts with six 24-character phone fields each: 845 + 18 x
                            ' 24 = 1277, where the first e-mail field starts.
                            _SearchData.VEE_CONT_PHONE_1_1 = Mid(rsRecords(0), 845, 24)
                            _SearchData.VEE_CONT_PHONE_1_2 = Mid(rsRecords(0), 869, 24)
                            _SearchData.VEE_CONT_PHONE_1_3 = Mid(rsRecords(0), 893, 24)
                            _SearchData.VEE_CONT_PHONE_1_4 = Mid(rsRecords(0), 917, 24)
                            _SearchData.VEE_CONT_PHONE_1_5 = Mid(rsRecords(0), 941, 24)
                            _SearchData.VEE_CONT_PHONE_1_6 = Mid(rsRecords(0), 965, 24)
                            _SearchData.VEE_CONT_PHONE_2_1 = Mid(rsRecords(0), 989, 24)
                            _SearchData.VEE_CONT_PHONE_2_2 = Mid(rsRecords(0), 1013, 24)
                            _SearchData.VEE_CONT_PHONE_2_3 = Mid(rsRecords(0), 1037, 24)
                            _SearchData.VEE_CONT_PHONE_2_4 = Mid(rsRecords(0), 1061, 24)
                            _SearchData.VEE_CONT_PHONE_2_5 = Mid(rsRecords(0), 1085, 24)
                            _SearchData.VEE_CONT_PHONE_2_6 = Mid(rsRecords(0), 1109, 24)
                            _SearchData.VEE_CONT_PHONE_3_1 = Mid(rsRecords(0), 1133, 24)
                            _SearchData.VEE_CONT_PHONE_3_2 = Mid(rsRecords(0), 1157, 24)
                            _SearchData.VEE_CONT_PHONE_3_3 = Mid(rsRecords(0), 1181, 24)
                            _SearchData.VEE_CONT_PHONE_3_4 = Mid(rsRecords(0), 1205, 24)
                            _SearchData.VEE_CONT_PHONE_3_5 = Mid(rsRecords(0), 1229, 24)
                            _SearchData.VEE_CONT_PHONE_3_6 = Mid(rsRecords(0), 1253, 24)
                            _SearchData.VEE_CONT_EMAIL_1 = Mid(rsRecords(0), 1277, 50)
                            _SearchData.VEE_CONT_EMAIL_2 = Mid(rsRecords(0), 1327, 50)
                            _SearchData.VEE_CONT_EMAIL_3 = Mid(rsRecords(0), 1377, 50)
                            _SearchData.VEE_CONT_WEB_PAGE_1 = Mid(rsRecords(0), 1427, 50)
                            _SearchData.VEE_CONT_WEB_PAGE_2 = Mid(rsRecords(0), 1477, 50)
                            _SearchData.VEE_CONT_WEB_PAGE_3 = Mid(rsRecords(0), 1527, 50)
                            _SearchData.VEE_ACCT_NO = Mid(rsRecords(0), 1577, 20)
                            _SearchData.VEE_AUDIT_DATE = Mid(rsRecords(0), 1597, 8)
                            _SearchData.VEE_AUDIT_ID = Mid(rsRecords(0), 1605, 4)
                            _SearchData.VEE_AUDIT_TIME = Mid(rsRecords(0), 1609, 8)
                            _SearchData.VEE_ADDTL_CATEGORY_1 = Mid(rsRecords(0), 1617, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_2 = Mid(rsRecords(0), 1621, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_3 = Mid(rsRecords(0), 1625, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_4 = Mid(rsRecords(0), 1629, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_5 = Mid(rsRecords(0), 1633, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_6 = Mid(rsRecords(0), 1637, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_7 = Mid(rsRecords(0), 1641, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_8 = Mid(rsRecords(0), 1645, 4)
                            _SearchData.VEE_ADDTL_CATEGORY_9 = Mid(rsRecords(0), 1649, 4)
                            ' Null characters in these last fields become spaces; e.g. a count
                            ' made of four Chr(0) comes out as four spaces.
                            _SearchData.VEC_COMMENT_CNT = Replace(Mid(rsRecords(0), 1657, 4), Chr(0), " ")
                            _SearchData.VEA_COMMODITY_CNT = Replace(Mid(rsRecords(0), 1661, 4), Chr(0), " ")
                            _SearchData.FILLER = Replace(Mid(rsRecords(0), 1665, 36), Chr(0), " ")

                            ' The extension data are built from a key plus a slice of the record
                            ' that starts at 549 and is as long as D_VENDOR_EXT.GetSize reports
                            ' for the server data type.
                            Dim VendorExt As D_VENDOR_EXT = New D_VENDOR_EXT("")
                            Dim TempKey As String
                            Dim temp_size As Integer = D_VENDOR_EXT.GetSize(_MySocketProxy.ServerDataType)
                            ' The key layout depends on the server type: for MPE it is district,
                            ' vendor number, district (e.g. "01" + "123456" + "01", 10
                            ' characters); otherwise "0", district, vendor number (9 characters).
                            If _MySocketProxy.ServerDataType = "MPE" Then
                                TempKey = Mid(rsRecords(0), 1, 2) & Mid(rsRecords(0), 3, 6) & Mid(rsRecords(0), 1, 2)
                            Else
                                TempKey = "0" & Mid(rsRecords(0), 1, 2) & Mid(rsRecords(0), 3, 6)
                            End If
                            VendorExt = VendorExt.FromString(TempKey & Mid(rsRecords(0), 549, temp_size), _MySocketProxy.ServerDataType)

                            _SearchData.VendorExt = VendorExt

                            _IsProcessing = False
                            _SearchIsDone = True
                        End If

                    Catch ex As Exception
                        ' A parse error resets _SearchData, so callers get a default record and
                        ' not a half-filled one.
                        Console.WriteLine("VendorInfo.ProcessVendorSearch error: " & ex.Message)
                        _SearchData = Nothing
                    Finally
                        ' Clears the flags on success, on the not-found return and on errors,
                        ' ending both wait loops in Search.
                        _IsSearching = False             'allow the end of the search
                        _IsProcessing = False            'allow the end of processing 
                        _SearchIsDone = True
                    End Try
                    UpdateSearchStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requests the vendor's additional addresses and waits the same way Search does, while
    ''' ProcessAddlAddressSearch fills _AddlAddressData. There is no Catch here, so an exception
    ''' reaches the caller after the Finally has reset the flags and released the gate.
    ''' </summary>
    Protected Friend Sub SearchAddlAddresses(ByVal strMsg As String)
        strVendorAddress = VendorAddress
        ' A 6-character vendor number gets the user's district prefixed, e.g. "123456" becomes
        ' UserDiNo & "123456"; other lengths are sent as given.
        If strMsg.Length = 6 Then
            strMsg = UserDiNo & strMsg
        End If

        Dim strCallType As String = "VendorInfo.SearchAddlAddresses GLD.GLD.GENERAL." & C_CMD_ADDLADDR & "." & C_OPTION_ADDLADDR & ".00"
        If __ServerCallInProgress Then
            ' Returns when the gate is held and either DontWaitForServer is set or this instance's
            ' own request is still active; this return comes before the Try, so the flags of the
            ' call in progress are left alone.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Exit Sub
            End If
            ServerCallInProgressLogger(strCallType & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(strCallType & " is OK to continue", False, True)
        End If

        ' The gate is claimed before the Try, and the Finally releases it on every path after this
        ' point.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strCallType, True, False)
        Try
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddlAddressSearch
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsSearching = True
        UpdateSearchStatus()

        Dim FUNDS As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        With FUNDS
            _MySocketProxy.SendCommand(FUNDS, New ServerCommandInfo(FUNDS, C_CMD_ADDLADDR, C_OPTION_ADDLADDR, "00", "Y", strMsg))
        End With

        ' Same two-stage wait as Search: the reply handler clears _IsSearching when it starts and
        ' _IsProcessing when it finishes.
        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        Finally
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsSearching = False
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strCallType, False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Reply handler for SearchAddlAddresses, acting only on GLD.GLD.GENERAL.50.04 replies. It
    ''' builds _AddlAddressData with the remit address in slot 0 and the server records after it,
    ''' then passes strVendorAddress to the form for the selected node.
    ''' </summary>
    Protected Friend Sub ProcessAddlAddressSearch(ByVal sender As Object, _
                    ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                    ByVal strInfo As String, _
                    ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strCallType As String = "GLD.GLD.GENERAL." & C_CMD_ADDLADDR & "." & C_OPTION_ADDLADDR
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = strCallType Then
            If MH.strCmd = C_CMD_ADDLADDR Then
                If MH.strOption = C_OPTION_ADDLADDR Then
                    Dim strRecords As String() = _SCB.Records
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessAddlAddressSearch
                    _IsProcessing = True             'min processing has begun
                    _IsSearching = False
                    UpdateSearchStatus()
                    ' The header's record size is used to split the cached reply into single
                    ' address records; e.g. with 3 records UBound is 2 and the array is sized to
                    ' index 3, giving slots 0 to 3.
                    Dim intSize As Integer = CInt(MH.strRec_Size)
                    Dim rsRecords As String() = _SCB.Records
                    If rsRecords(0) Is Nothing Then
                        ' No records: two slots, index 0 for the remit address and an empty index
                        ' 1.
                        ReDim _AddlAddressData(1)
                    Else
                        strRecords = SplitRecords(rsRecords, intSize)
                        _RecordCount = UBound(strRecords) + 1
                        ReDim _AddlAddressData(UBound(strRecords) + 1)
                    End If

                    _RecordCount = 0

                    ' Nodes other than PV, TC, CM and LB get the remit address from _SearchData in
                    ' slot 0, and so do PV and TC through the inner test; CM and LB leave slot 0
                    ' at its default.
                    If frmMain.SelectNode <> "PV" And frmMain.SelectNode <> "TC" And frmMain.SelectNode <> "CM" And frmMain.SelectNode <> "LB" Then
                        _AddlAddressData(0).District = _SearchData.District
                        _AddlAddressData(0).VendorNumber = _SearchData.VendorNumber
                        _AddlAddressData(0).AddrNumber = "00"
                        _AddlAddressData(0).VendorName = _SearchData.RemitName
                        _AddlAddressData(0).VendorAddress1 = _SearchData.RemitAddress1
                        _AddlAddressData(0).VendorAddress2 = _SearchData.RemitAddress2
                        _AddlAddressData(0).VendorAddress3 = _SearchData.RemitAddress3
                        _AddlAddressData(0).VendorCity = _SearchData.RemitCity
                        _AddlAddressData(0).VendorState = _SearchData.RemitState
                        _AddlAddressData(0).VendorZipcode = _SearchData.RemitZipcode
                    Else
                        If frmMain.SelectNode <> "CM" And frmMain.SelectNode <> "LB" Then
                            'don't need a remit address for credit memo
                            _AddlAddressData(0).District = _SearchData.District
                            _AddlAddressData(0).VendorNumber = _SearchData.VendorNumber
                            _AddlAddressData(0).AddrNumber = "00"
                            _AddlAddressData(0).VendorName = _SearchData.RemitName
                            _AddlAddressData(0).VendorAddress1 = _SearchData.RemitAddress1
                            _AddlAddressData(0).VendorAddress2 = _SearchData.RemitAddress2
                            _AddlAddressData(0).VendorAddress3 = _SearchData.RemitAddress3
                            _AddlAddressData(0).VendorCity = _SearchData.RemitCity
                            _AddlAddressData(0).VendorState = _SearchData.RemitState
                            _AddlAddressData(0).VendorZipcode = _SearchData.RemitZipcode
                        End If
                    End If

                    If rsRecords(0) Is Nothing Then
                        UpdateSearchStatus()
                    Else
                        ' Record i goes to slot i + 1 because slot 0 holds the remit address.
                        For Me_IDX As Integer = LBound(strRecords) To UBound(strRecords)
                            ' Progress text, e.g. "Processing 2 of 3 vendor address records"; the
                            ' plural s is dropped when only one record came back.
                            _mainForm.DisplayStatus("Processing " & Me_IDX + 1 & " of " & UBound(strRecords) + 1 & " vendor address record" & IIf(UBound(strRecords) = 0, "", "s").ToString, "", False, False)
                            ' DoEvents lets the status text paint between records.
                            Application.DoEvents()
                            _AddlAddressData(Me_IDX + 1).District = Mid(strRecords(Me_IDX), 1, 2)
                            _AddlAddressData(Me_IDX + 1).VendorNumber = Mid(strRecords(Me_IDX), 3, 6)
                            _AddlAddressData(Me_IDX + 1).AddrNumber = Mid(strRecords(Me_IDX), 9, 2)
                            _AddlAddressData(Me_IDX + 1).VendorName = Mid(strRecords(Me_IDX), 11, 30)
                            _AddlAddressData(Me_IDX + 1).VendorAddress1 = Mid(strRecords(Me_IDX), 41, 30)
                            _AddlAddressData(Me_IDX + 1).VendorAddress2 = Mid(strRecords(Me_IDX), 71, 30)
                            _AddlAddressData(Me_IDX + 1).VendorAddress3 = Mid(strRecords(Me_IDX), 101, 30)
                            _AddlAddressData(Me_IDX + 1).VendorCity = Mid(strRecords(Me_IDX), 131, 18)
                            _AddlAddressData(Me_IDX + 1).VendorState = Mid(strRecords(Me_IDX), 149, 2)
                            _AddlAddressData(Me_IDX + 1).VendorZipcode = Mid(strRecords(Me_IDX), 151, 10)

                            ' For the PV, TC, CM and LB nodes only the first record is copied
                            ' before the loop exits; every other node gets all records.
                            If frmMain.SelectNode <> "PV" And frmMain.SelectNode <> "TC" And frmMain.SelectNode <> "CM" And frmMain.SelectNode <> "LB" Then

                            Else
                                Exit For
                            End If
                        Next Me_IDX
                        ' Hands strVendorAddress, as set through VendorAddress, to whichever form
                        ' matches the selected node; other nodes get nothing.
                        If frmMain.SelectNode = "PV" Then
                            _PVData(TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE, Nothing).VendorAddress = strVendorAddress
                        Else
                            If frmMain.SelectNode = "TC" Then
                                frmTCInfo.VendorAddress = strVendorAddress
                            Else
                                If frmMain.SelectNode = "CM" Then
                                    frmCMInfo.VendorAddress = strVendorAddress
                                Else
                                    If frmMain.SelectNode = "LB" Then
                                        frmLBInfo.VendorAddress = strVendorAddress
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' _IsSearching was already cleared on entry, so clearing _IsProcessing here
                    ' ends both of SearchAddlAddresses' wait loops.
                    _IsProcessing = False
                    UpdateSearchStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requests the security data for the user's district and year (payload UserDiNo &amp;
    ''' UserYear) and waits for ProcessVendorSecurity to fill _Vendor1099Preset and _VendorMsg,
    ''' using the same gate, handlers and wait loops as SearchAddlAddresses.
    ''' </summary>
    Protected Friend Sub GetVendorSecurity()
        Dim strInfo As String
        strInfo = UserDiNo & UserYear

        Dim strCallType As String = "VendorInfo.GetVendorSecurity GLD.GLD.GENERAL." & C_CMD_VENDOR & "." & C_OPTION_SECURITY & ".00"
        ' A call started while this object's own call waits returns at once too, before the Try,
        ' whose Finally would clear that call's flags.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
                Exit Sub
            End If
            ServerCallInProgressLogger(strCallType & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(strCallType & " is OK to continue", False, True)
        End If

        ' Claimed outside the Try; the Finally releases it on every path after this point.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(strCallType, True, False)
        Try
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSecurity
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _IsSearching = True
        UpdateSearchStatus()

        Dim FUNDS As New ServerTaskInfo("GLD", "GLD", "GENERAL")
        With FUNDS
            _MySocketProxy.SendCommand(FUNDS, New ServerCommandInfo(FUNDS, C_CMD_VENDOR, C_OPTION_SECURITY, "00", "Y", strInfo))
        End With

        ' Ends when ProcessVendorSecurity starts or HandleTimeout fires; the next loop waits for
        ' parsing to finish.
        While _IsSearching
            Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        Finally
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsSearching = False
            _IsProcessing = False
            __ServerCallInProgress = False
            ServerCallInProgressLogger(strCallType, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reply handler for GetVendorSecurity, acting only on GLD.GLD.GENERAL.52.11 replies. Unlike
    ''' the other handlers it reads the reply text strInfo, not _SCB.Records.
    ''' </summary>
    Protected Friend Sub ProcessVendorSecurity(ByVal sender As Object, _
                    ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                    ByVal strInfo As String, _
                    ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strCallType As String = "GLD.GLD.GENERAL." & C_CMD_VENDOR & "." & C_OPTION_SECURITY
        If (Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption) = strCallType Then
            If MH.strCmd = C_CMD_VENDOR Then
                If MH.strOption = C_OPTION_SECURITY Then
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessVendorSecurity
                    _IsProcessing = True             'min processing has begun
                    _IsSearching = False
                    UpdateSearchStatus()
                    Dim I As Integer
                    ' ReDim upper bounds are inclusive: 11 messages and 18 preset flags, replacing
                    ' any earlier values.
                    ReDim _VendorMsg(10)
                    ReDim _Vendor1099Preset(17)
                    ' The flags take characters 36 to 53, one each; e.g. index 0 is character 36
                    ' and index 17 is character 53.
                    Dim shPos As Integer = 36

                    For I = 0 To 17
                        _Vendor1099Preset(I).li = Mid(strInfo, shPos, 1)
                        shPos = shPos + 1
                    Next I

                    ' The messages follow right after the flags, 30 characters each: index 0 is 54
                    ' to 83 and index 10 is 354 to 383.
                    shPos = 54

                    For I = 0 To 10
                        _VendorMsg(I).VendorMessage = Mid(strInfo, shPos, 30)
                        shPos = shPos + 30
                    Next I
                    ' Clearing _IsProcessing ends GetVendorSecurity's second wait loop.
                    _IsProcessing = False
                    UpdateSearchStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes both flags to the main form's VENDOR status indicator.
    ''' </summary>
    Protected Friend Sub UpdateSearchStatus()
        _mainForm.SetStatusIndicator("VENDOR", _IsSearching, _IsProcessing)
    End Sub

    ''' <summary>
    ''' Parsed vendor record; ProcessVendorSearch fills it from the reply, and ToString writes only
    ''' its first 26 fields back as fixed-width text.
    ''' </summary>
    Public Structure VendorRecord
        Dim District As String
        Dim VendorNumber As String
        Dim VendorName As String
        Dim VendorAddress1 As String
        Dim VendorAddress2 As String
        Dim VendorAddress3 As String
        Dim VendorCity As String
        Dim VendorState As String
        Dim VendorZipcode As String
        Dim RemitName As String
        Dim RemitAddress1 As String
        Dim RemitAddress2 As String
        Dim RemitAddress3 As String
        Dim RemitCity As String
        Dim RemitState As String
        Dim RemitZipcode As String
        Dim Deleted As String
        Dim Preset1099 As String
        Dim Flag1099 As String
        Dim UseTaxRate1 As String
        Dim UseTaxRate2 As String
        Dim MessageFlag As String
        Dim UTFlag As String
        Dim DiscountRate As String
        Dim Type As String
        Dim AddlAddressCount As String

        Dim VE_HOLD_PYMT As String
        Dim VE_ID_NO As String
        Dim VE_1099_NAME As String
        Dim VE_DELETED As String
        Dim VE_CONTACT As String
        Dim VE_PHONE_AC As String
        Dim VE_PHONE_NO As String
        Dim VE_COMMENT As String
        Dim VE_RATING As String
        Dim VE_TERMS_TIME As String
        Dim VE_AS_DIST As String
        Dim VE_AS_NAME As String
        Dim VE_AS_EXTENSION As String
        Dim VE_U_T_OB_1 As String
        Dim VE_U_T_SO_1 As String
        Dim VE_U_T_OB_2 As String
        Dim VE_U_T_SO_2 As String
        Dim VE_REV_CASH_OB As String
        Dim VE_CATEGORY As String
        Dim VE_FAX_AC As String
        Dim VE_FAX_NO As String
        Dim VE_DATE_USED As String
        Dim VE_AUDIT_DATE As String
        Dim VE_AUDIT_ID As String
        Dim VE_AUDIT_TIME As String
        Dim VE_SSN_0 As String
        Dim VE_SSN As String
        Dim VE_SHIP_PCT As String
        Dim VEE_BANK_TR_TYPE As String
        Dim VEE_BANK_ABA_NO As String
        Dim VEE_BANK_ACCT_NO As String
        Dim VEE_CONT_NAME_1 As String
        Dim VEE_CONT_NAME_2 As String
        Dim VEE_CONT_NAME_3 As String
        Dim VEE_CONT_TITLE_1 As String
        Dim VEE_CONT_TITLE_2 As String
        Dim VEE_CONT_TITLE_3 As String
        Dim VEE_CONT_DEPT_1 As String
        Dim VEE_CONT_DEPT_2 As String
        Dim VEE_CONT_DEPT_3 As String
        Dim VEE_CONT_PHONE_1_1 As String
        Dim VEE_CONT_PHONE_1_2 As String
        Dim VEE_CONT_PHONE_1_3 As String
        Dim VEE_CONT_PHONE_1_4 As String
        Dim VEE_CONT_PHONE_1_5 As String
        Dim VEE_CONT_PHONE_1_6 As String
        Dim VEE_CONT_PHONE_2_1 As String
        Dim VEE_CONT_PHONE_2_2 As String
        Dim VEE_CONT_PHONE_2_3 As String
        Dim VEE_CONT_PHONE_2_4 As String
        Dim VEE_CONT_PHONE_2_5 As String
        Dim VEE_CONT_PHONE_2_6 As String
        Dim VEE_CONT_PHONE_3_1 As String
        Dim VEE_CONT_PHONE_3_2 As String
        Dim VEE_CONT_PHONE_3_3 As String
        Dim VEE_CONT_PHONE_3_4 As String
        Dim VEE_CONT_PHONE_3_5 As String
        Dim VEE_CONT_PHONE_3_6 As String
        Dim VEE_CONT_EMAIL_1 As String
        Dim VEE_CONT_EMAIL_2 As String
        Dim VEE_CONT_EMAIL_3 As String
        Dim VEE_CONT_WEB_PAGE_1 As String
        Dim VEE_CONT_WEB_PAGE_2 As String
        Dim VEE_CONT_WEB_PAGE_3 As String
        Dim VEE_ACCT_NO As String
        Dim VEE_AUDIT_DATE As String
        Dim VEE_AUDIT_ID As String
        Dim VEE_AUDIT_TIME As String
        Dim VEE_ADDTL_CATEGORY_1 As String
        Dim VEE_ADDTL_CATEGORY_2 As String
        Dim VEE_ADDTL_CATEGORY_3 As String
        Dim VEE_ADDTL_CATEGORY_4 As String
        Dim VEE_ADDTL_CATEGORY_5 As String
        Dim VEE_ADDTL_CATEGORY_6 As String
        Dim VEE_ADDTL_CATEGORY_7 As String
        Dim VEE_ADDTL_CATEGORY_8 As String
        Dim VEE_ADDTL_CATEGORY_9 As String
        Dim VEA_ADDL_ADDR_CNT As String
        Dim VEC_COMMENT_CNT As String
        Dim VEA_COMMODITY_CNT As String
        Dim FILLER As String

        ''' <summary>
        ''' Extension data parsed in ProcessVendorSearch; ToString does not write it.
        ''' </summary>
        Dim VendorExt As D_VENDOR_EXT

        ''' <summary>
        ''' Each field is padded with spaces and then cut to its width, so a Nothing or short field
        ''' becomes blanks and a long one is truncated; e.g. VendorNumber "123" gives "123   ". The
        ''' result is always 331 characters: 158 for the vendor address block, 150 for the remit
        ''' block and 23 for the flags, rates, type and count.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim sb As New System.Text.StringBuilder
            sb.Append(Left(District & Space(2), 2))
            sb.Append(Left(VendorNumber & Space(6), 6))
            sb.Append(Left(VendorName & Space(30), 30))
            sb.Append(Left(VendorAddress1 & Space(30), 30))
            sb.Append(Left(VendorAddress2 & Space(30), 30))
            sb.Append(Left(VendorAddress3 & Space(30), 30))
            sb.Append(Left(VendorCity & Space(18), 18))
            sb.Append(Left(VendorState & Space(2), 2))
            sb.Append(Left(VendorZipcode & Space(10), 10))
            sb.Append(Left(RemitName & Space(30), 30))
            sb.Append(Left(RemitAddress1 & Space(30), 30))
            sb.Append(Left(RemitAddress2 & Space(30), 30))
            sb.Append(Left(RemitAddress3 & Space(30), 30))
            sb.Append(Left(RemitCity & Space(18), 18))
            sb.Append(Left(RemitState & Space(2), 2))
            sb.Append(Left(RemitZipcode & Space(10), 10))
            sb.Append(Left(Deleted & Space(1), 1))
            sb.Append(Left(Preset1099 & Space(1), 1))
            sb.Append(Left(Flag1099 & Space(1), 1))
            sb.Append(Left(UseTaxRate1 & Space(4), 4))
            sb.Append(Left(UseTaxRate2 & Space(4), 4))
            sb.Append(Left(MessageFlag & Space(1), 1))
            sb.Append(Left(UTFlag & Space(1), 1))
            sb.Append(Left(DiscountRate & Space(4), 4))
            sb.Append(Left(Type & Space(2), 2))
            sb.Append(Left(AddlAddressCount & Space(4), 4))

            Return sb.ToString
        End Function

    End Structure
    ''' <summary>
    ''' One security message; ToString pads or cuts it to the 30 characters that
    ''' ProcessVendorSecurity reads for each message.
    ''' </summary>
    Public Structure VendorSecurityMessage
        Dim VendorMessage As String
        Public Overrides Function ToString() As String

            Dim sb As New System.Text.StringBuilder
            sb.Append(Left(VendorMessage & Space(30), 30))
            Return sb.ToString
        End Function
    End Structure
    ''' <summary>
    ''' One 1099 preset flag; ToString yields exactly one character, a space when li is Nothing or
    ''' empty.
    ''' </summary>
    Public Structure Vendor1099Preset
        Dim li As String
        Public Overrides Function ToString() As String

            Dim sb As New System.Text.StringBuilder
            sb.Append(Left(li & Space(1), 1))
            Return sb.ToString
        End Function

    End Structure
    ''' <summary>
    ''' One address record. ToString writes 160 characters in the same layout
    ''' ProcessAddlAddressSearch parses, e.g. AddrNumber at 9 to 10 and the zip code at 151 to 160,
    ''' so its output parses back into the same fields.
    ''' </summary>
    Public Structure AddlAddressRecord
        Dim District As String
        Dim VendorNumber As String
        Dim AddrNumber As String
        Dim VendorName As String
        Dim VendorAddress1 As String
        Dim VendorAddress2 As String
        Dim VendorAddress3 As String
        Dim VendorCity As String
        Dim VendorState As String
        Dim VendorZipcode As String
        Public Overrides Function ToString() As String

            Dim sb As New System.Text.StringBuilder
            sb.Append(Left(District & Space(2), 2))
            sb.Append(Left(VendorNumber & Space(6), 6))
            sb.Append(Left(AddrNumber & Space(2), 2))
            sb.Append(Left(VendorName & Space(30), 30))
            sb.Append(Left(VendorAddress1 & Space(30), 30))
            sb.Append(Left(VendorAddress2 & Space(30), 30))
            sb.Append(Left(VendorAddress3 & Space(30), 30))
            sb.Append(Left(VendorCity & Space(18), 18))
            sb.Append(Left(VendorState & Space(2), 2))
            sb.Append(Left(VendorZipcode & Space(10), 10))
            Return sb.ToString

        End Function
    End Structure

End Class
