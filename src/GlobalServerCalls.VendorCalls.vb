' Wraps blocking request/response calls to the server for an AP duplicate-invoice check, vendor
' records, vendor additional addresses, vendor hold messages and software dates. Each caller waits
' for the shared EntryPoint.__ServerCallInProgress flag, hooks its matching Process handler and
' HandleTimeout on EntryPoint._SCB, sends a command, and pumps messages until the handler clears
' _IsSearching or _IsProcessing. Each handler checks the reply's App.Module.Task.Cmd.Option key,
' unhooks itself, stores the reply in a shared result field and clears _IsProcessing in its
' Finally block. Hold-message info and software dates are cached in shared and static state, so
' repeat lookups avoid the server.
Imports TELTANORSystem.Business
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Forms
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Partial Public NotInheritable Class GlobalServerCalls

#Region " Software Date Operations "

#Region " Common Entities "

#Region " SoftDate "

#End Region

#End Region

#End Region

	''' <summary>
	''' Receive handler for "GLD.AP.GENERAL.14.02" replies. When the reply does not match, it
	''' returns at once and leaves both handlers hooked, so they stay hooked until a matching reply
	''' arrives.
	''' </summary>
	Private Shared Sub ProcessAPPTCDUpdate(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

		Const _
		 ServTask As String = "GLD.AP.GENERAL.14.02"

		If Not ((Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd &
		         "." &
		         MH.strOption) = ServTask) OrElse Not (MH.strCmd = "14" Or MH.strOption = "02") Then _
			Exit Sub

		Try
			_IsProcessing = True
			_IsSearching = False

			' Unhooking here makes the handler act on a single reply and leaves _SCB free for the
			' next call's handlers.
			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessAPPTCDUpdate
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

			' Only "03" and "04" record anything, and only "04" stores strInfo as the error text.
			' Any other status leaves both result fields as they were.
			Select Case MH.strStatus

				Case "03" ' OK
					_APPTCDUpdateResult = "03"

				Case "04" ' Error
					_APPTCDUpdateResult = "04"
					_APPTCDUpdateResultErrorMsg = strInfo

			End Select

		Catch ex As Exception

		Finally
			' Clearing the flag here, even after a swallowed exception, is what lets any loop
			' waiting on _IsProcessing finish.
			_IsProcessing = False
		End Try

	End Sub

	''' <summary>
	''' Sends AP command 10.02 with Spec's text and blocks until ProcessCheckDuplicateInvoice
	''' answers. Returns Nothing when it gives up at once, or when the reply status is neither "03"
	''' nor "04".
	''' </summary>
	Protected Friend Shared Function CheckDuplicateInvoice(ByRef SearchSocket As TELTANORSocketProxy,
	 ByVal Spec As CheckDuplicateInvoiceRequestParms) As CheckDuplicateInvoiceResult

		Dim _
		 CallerIdentification As String = "GlobalServerCalls.CheckDuplicateInvoice" _
		  & " GLD.AP.GENERAL.10.02.00"
		' Only one server call may use EntryPoint._SCB at a time. With DontWaitForServer, or while a
		' call of this class waits, the call gives up at once; otherwise DoEvents keeps the UI and
		' socket callbacks running while it waits, which can re-enter other code.
		If EntryPoint.__ServerCallInProgress Then
			If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
				Return Nothing
			Else
				ServerCallInProgressLogger(CallerIdentification & " waiting for an in-progress server call to complete",
				 False,
				 True)
				While EntryPoint.__ServerCallInProgress
					Application.DoEvents()
				End While
				ServerCallInProgressLogger(CallerIdentification & " is OK to continue", False, True)
			End If
		End If

		' Claims the flag before touching _SCB, because _SCB's caching mode, record buffer and
		' handlers are shared by every call in this class.
		EntryPoint.__ServerCallInProgress = True
		ServerCallInProgressLogger(CallerIdentification, True, False)

		Dim _
		 SpecStr As String = Spec.ToString

		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
		' Drops records left over from an earlier call so they cannot mix with this reply.
		EntryPoint._SCB.ResetRecords()
		EntryPoint._SCB.SuppressStatus = True
		AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckDuplicateInvoice
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

		' Set before sending so the loop below has a flag to wait on. The handler clears it in its
		' Finally block.
		_IsProcessing = True

		' Reset so that a reply with an unhandled status returns Nothing and not the previous
		' call's result.
		_checkDuplicateInvoiceResult = Nothing


		Dim _
		 Task As New ServerTaskInfo("GLD", "AP", "GENERAL")
		SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "10", "02", "00", "N", SpecStr))

		While _IsProcessing
			Application.DoEvents()
		End While

		EntryPoint.__ServerCallInProgress = False
		ServerCallInProgressLogger(CallerIdentification, False, False)

		Return _checkDuplicateInvoiceResult

	End Function

	''' <summary>
	''' Both the composed key and the separate Cmd/Option test must pass. "03" builds a result with
	''' its error flag False and "04" with it True, and strInfo is passed in both cases.
	''' </summary>
	Private Shared Sub ProcessCheckDuplicateInvoice(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

		Const ServTask As String = "GLD.AP.GENERAL.10.02"

		If Not ((Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd &
		         "." & _
		         MH.strOption) = ServTask) OrElse Not (MH.strCmd = "10" And MH.strOption = "02") Then _
			Exit Sub 'not ours
		Try

			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessCheckDuplicateInvoice
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

			Select Case MH.strStatus

				Case "03" 'OK
					_checkDuplicateInvoiceResult = New CheckDuplicateInvoiceResult(strInfo, False)

				Case "04" 'Err
					_checkDuplicateInvoiceResult = New CheckDuplicateInvoiceResult(strInfo, True)

			End Select

		Catch ex As Exception

		Finally
			_IsProcessing = False
		End Try

	End Sub

	''' <summary>
	''' Sends GLD command 50.21 and returns the first vendor record of the reply. Returns Nothing
	''' when it gives up, when no records were cached, or when parsing failed.
	''' </summary>
	Friend Shared Function GetVendorRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetVendorRecordParms) As _
	 VendorRecord

		Dim _
		 ReqString As String = Spec.ToString
		Dim _
		 CallerIdentification As String = "GlobalServerCalls.GetVendorRecord" _
		  & " GLD.GLD.GENERAL.50.21.00"
		If EntryPoint.__ServerCallInProgress Then
			If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
				Return Nothing
			Else
				ServerCallInProgressLogger(CallerIdentification & " waiting for an in-progress server call to complete",
				 False,
				 True)
				While EntryPoint.__ServerCallInProgress
					Application.DoEvents()
				End While
				ServerCallInProgressLogger(CallerIdentification & " is OK to continue", False, True)
			End If
		End If

		EntryPoint.__ServerCallInProgress = True
		ServerCallInProgressLogger(CallerIdentification, True, False)

		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
		EntryPoint._SCB.ResetRecords()
		EntryPoint._SCB.SuppressStatus = True
		AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

		' This call waits on _IsSearching, not _IsProcessing. The handler clears it first and then
		' raises _IsProcessing while it parses.
		_IsSearching = True

		_GetVendorRecordResult = Nothing


		Dim _
		 Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
		SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "50", "21", "00", "N", ReqString))

		While _IsSearching
			Application.DoEvents()
		End While
		' This second loop covers the gap after the handler has cleared _IsSearching but is still
		' building the result. The call returns only after the handler's Finally block has run.
		While _IsProcessing
			Application.DoEvents()
		End While

		EntryPoint.__ServerCallInProgress = False
		ServerCallInProgressLogger(CallerIdentification, False, False)

		Return _GetVendorRecordResult

	End Function

	Private Shared Sub ProcessGetVendorRecord(ByVal sender As Object, ByRef MH As MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

		Const ServTask As String = "GLD.GLD.GENERAL.50.21"

		If Not ((Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd &
		         "." & _
		         MH.strOption) = ServTask) OrElse Not (MH.strCmd = "50" And MH.strOption = "21") Then _
			Exit Sub 'not ours
		Try

			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

			' The order matters: _IsProcessing goes up before _IsSearching comes down, so the
			' caller's two loops never see both flags clear while parsing is still under way.
			_IsProcessing = True
			_IsSearching = False

			Dim _
			 Recs As String() = EntryPoint._SCB.Records

			' An empty first slot means no records were cached, so the result stays Nothing.
			If Recs(LBound(Recs)) Is Nothing Then
				_IsProcessing = False
				Exit Sub
			End If

			' Records are split into VendorRecord.SIZE pieces, and only the first piece becomes
			' the result. Any further records are ignored.
			Dim _
			 sList As String() = SplitRecords(Recs, VendorRecord.SIZE, False)

			_GetVendorRecordResult = New VendorRecord(sList(0))

		Catch ex As Exception

		Finally
			_IsProcessing = False
		End Try

	End Sub


	''' <summary>
	''' Maps a vendor's MsgFlag to hold-message text. A yes flag gives the trimmed default message,
	''' an integer gives that entry of ProgOptionMessages, and anything else gives Nothing.
	''' </summary>
	Friend Shared Function GetVendorHoldMessage(ByVal V As VendorRecord) As String

		If V Is Nothing Then Return Nothing

		'---makes sure the latest options messages are used---
		If Not _VendorHoldMsgLoaded Then
			_VendorHoldMsgInfo = _
			 GetVendorHoldMessageInfo(EntryPoint._MySocketProxy,
			  New VendorHoldMessageInfoRequestBuffer(UserDiNo, UserYear))
			' The flag is set even when the fetch returned Nothing, so this method does not fetch
			' again while the flag stays set.
			_VendorHoldMsgLoaded = True
		End If
		If _VendorHoldMsgInfo Is Nothing Then Return Nothing

		Dim _
		 VendorMsgFlag As String = V.Value.MsgFlag
		' Example: a yes flag returns the trimmed DefaultMessage. "3" reads ProgOptionMessages(3).
		' "3.5" passes IsNumeric but fails Integer.TryParse, so it returns Nothing.
		If Not HPYesNoToBoolean(VendorMsgFlag) Then
			If Not IsNumeric(VendorMsgFlag) Then
				'error
				Return Nothing
			Else
				Dim _
				 MsgOpt As Integer = 0
				If Not Integer.TryParse(VendorMsgFlag, MsgOpt) Then
					'error
					Return Nothing
				Else
					Dim _
					 msg As String = Nothing
					' An index outside ProgOptionMessages throws here. The exception is swallowed
					' and the method returns Nothing.
					Try
						msg = _VendorHoldMsgInfo.ProgOptionMessages(MsgOpt) 'type option
					Catch ex As Exception
					End Try
					Return msg
				End If
			End If
		Else
			'yes
			Return Trim(_VendorHoldMsgInfo.DefaultMessage)
		End If


	End Function


	''' <summary>
	''' Same mapping as the VendorRecord overload but starts from the flag text. A null, empty or
	''' blank flag returns Nothing before any fetch.
	''' </summary>
	Friend Shared Function GetVendorHoldMessage(ByVal VendorMsgFlag As String) As String

		If String.IsNullOrEmpty(VendorMsgFlag) OrElse CoreRoutines.BlankStringValue(VendorMsgFlag) Then Return Nothing

		'---makes sure the latest options messages are used---
		If Not _VendorHoldMsgLoaded Then
			_VendorHoldMsgInfo = _
			 GetVendorHoldMessageInfo(EntryPoint._MySocketProxy,
			  New VendorHoldMessageInfoRequestBuffer(UserDiNo, UserYear))
			_VendorHoldMsgLoaded = True
		End If
		If _VendorHoldMsgInfo Is Nothing Then Return Nothing

		Dim _
		 MsgFlag As String = VendorMsgFlag
		If Not HPYesNoToBoolean(MsgFlag) Then
			If Not IsNumeric(MsgFlag) Then
				'error
				Return Nothing
			Else
				Dim _
				 MsgOpt As Integer = 0
				If Not Integer.TryParse(MsgFlag, MsgOpt) Then
					'error
					Return Nothing
				Else
					Dim _
					 msg As String = Nothing
					Try
						msg = _VendorHoldMsgInfo.ProgOptionMessages(MsgOpt) 'type option
					Catch ex As Exception
					End Try
					Return msg
				End If
			End If
		Else
			'yes
			Return Trim(_VendorHoldMsgInfo.DefaultMessage)
		End If

	End Function

	''' <summary>
	''' Returns The1099Stuff for fiscal year FY2, or "" when none is found. A missing or non-numeric
	''' FY2 falls back to UserYear.
	''' </summary>
	Friend Shared Function GetVendorHoldMessage1099Stuff(Optional ByVal FY2 As String = "") As String


		If String.IsNullOrEmpty(FY2) OrElse Not IsNumeric(FY2) Then FY2 = UserYear
		' Normalised to two characters so it can be compared with UserYear and sent as the request
		' year.
		FY2 = CoreRoutines.GetFixedLengthString(FY2.Trim, 2, "0"c, False)

		' The logon year reuses the shared _VendorHoldMsgInfo. Any other year is fetched every
		' time and is not kept in _VendorHoldMsgInfo.
		If FY2 = UserYear Then

			'---makes sure the latest options messages are used---
			If Not _VendorHoldMsgLoaded Then
				_VendorHoldMsgInfo = _
				 GetVendorHoldMessageInfo(EntryPoint._MySocketProxy,
				  New VendorHoldMessageInfoRequestBuffer(UserDiNo, UserYear))
				_VendorHoldMsgLoaded = True
			End If
			If _VendorHoldMsgInfo IsNot Nothing AndAlso _VendorHoldMsgInfo.The1099Stuff IsNot Nothing Then _
				Return _VendorHoldMsgInfo.The1099Stuff

		Else

			' This fetch replaces the single cached request in GetVendorHoldMessageInfo, so a
			' later request for the logon year goes back to the server.
			Dim yearHoldMsgInfo As VendorHoldMessageInfo = _
			 GetVendorHoldMessageInfo(EntryPoint._MySocketProxy,
			  New VendorHoldMessageInfoRequestBuffer(UserDiNo, FY2))

			If yearHoldMsgInfo IsNot Nothing AndAlso yearHoldMsgInfo.The1099Stuff IsNot Nothing Then Return yearHoldMsgInfo.The1099Stuff

		End If

		Return ""

	End Function

	''' <summary>
	''' Sends GLD command 52.11 and returns the parsed hold-message info, or Nothing.
	''' </summary>
	Public Shared Function GetVendorHoldMessageInfo _
	 (ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As VendorHoldMessageInfoRequestBuffer) As VendorHoldMessageInfo

		' A result that came back is kept with the request that produced it, and a later call
		' with the same request returns it without contacting the server again.
		Static cachedReqString As String = Nothing
		If cachedReqString IsNot Nothing AndAlso cachedReqString = Spec.ToString Then Return _GetVendorHoldMessageInfoResult

		' The cache is dropped before the in-progress check. If the call gives up, it returns
		' Nothing and the next identical request fetches again.
		cachedReqString = Nothing

		_GetVendorHoldMessageInfoResult = Nothing

		Dim _
		 ReqString As String = Spec.ToString

		Const _
		 CallerIdentification As String =
		  "GlobalServerCalls.GetVendorHoldMessageInfo" & " GLD.GLD.GENERAL.52.11.00"
		If EntryPoint.__ServerCallInProgress Then
			If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
				Return Nothing
			Else
				ServerCallInProgressLogger(CallerIdentification & " waiting for an in-progress server call to complete",
				 False,
				 True)
				While EntryPoint.__ServerCallInProgress
					Application.DoEvents()
				End While
				ServerCallInProgressLogger(CallerIdentification & " is OK to continue", False, True)
			End If
		End If

		EntryPoint.__ServerCallInProgress = True
		ServerCallInProgressLogger(CallerIdentification, True, False)

		' Unlike the other calls in this class, this one does not set SuppressStatus.
		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
		EntryPoint._SCB.ResetRecords()
		AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorHoldMessageInfo
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

		_IsProcessing = True

		Dim _
		 Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
		SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "52", "11", "00", "N", ReqString))

		While _IsProcessing
			Application.DoEvents()
		End While
		' Only a non-Nothing result is remembered, so a failed request is retried on the next
		' call.
		If _GetVendorHoldMessageInfoResult IsNot Nothing Then cachedReqString = ReqString

		EntryPoint.__ServerCallInProgress = False
		ServerCallInProgressLogger(CallerIdentification, False, False)

		Return _GetVendorHoldMessageInfoResult

	End Function

	''' <summary>
	''' For this command the success status is "00", not the "03" used by the other handlers. A "00"
	''' reply with no strInfo leaves the result Nothing.
	''' </summary>
	Private Shared Sub ProcessGetVendorHoldMessageInfo(ByVal sender As Object, ByRef MH As MessageHeaderNET,
	 ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

		Const ServTask As String = "GLD.GLD.GENERAL.52.11"

		If Not ((Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd &
		         "." &
		         MH.strOption) = ServTask) OrElse Not (MH.strCmd = "52" And MH.strOption = "11") Then _
			Exit Sub 'not for us
		Try

			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorHoldMessageInfo
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

			Select Case MH.strStatus

				Case "00"
					If strInfo Is Nothing Then
						_IsProcessing = False
						Exit Sub
					End If
					_GetVendorHoldMessageInfoResult = VendorHoldMessageInfo.Parse(strInfo)


				Case "04"
					_GetVendorHoldMessageInfoResult = Nothing

			End Select

		Catch ex As Exception

		Finally
			_IsProcessing = False
		End Try

	End Sub

	''' <summary>
	''' Sends GLD command 50.04 and returns the vendor's additional addresses keyed by
	''' VendorAddressNumber. Returns Nothing when it gives up.
	''' </summary>
	Friend Shared Function GetVendorAddtlAddressRecords _
	 (ByRef SearchSocket As TELTANORSocketProxy,
	  ByVal Spec As GetVendorAddtlAddressRecordParms) As SortedDictionary(Of String, VendorAddtlAddressRecord)

		Dim _
		 ReqString As String = Spec.ToString
		Dim _
		 CallerIdentification As String = "GlobalServerCalls.GetVendorAddtlAddressRecords" _
		  & " GLD.GLD.GENERAL.50.04.00"
		If EntryPoint.__ServerCallInProgress Then
			If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
				Return Nothing
			Else
				ServerCallInProgressLogger(CallerIdentification & " waiting for an in-progress server call to complete",
				 False,
				 True)
				While EntryPoint.__ServerCallInProgress
					Application.DoEvents()
				End While
				ServerCallInProgressLogger(CallerIdentification & " is OK to continue", False, True)
			End If
		End If

		EntryPoint.__ServerCallInProgress = True
		ServerCallInProgressLogger(CallerIdentification, True, False)

		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
		EntryPoint._SCB.ResetRecords()
		EntryPoint._SCB.SuppressStatus = True
		AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

		_IsSearching = True

		' The shared dictionary is cleared and then returned itself, not a copy. A caller that
		' keeps it will see it emptied and refilled by the next call.
		_GetVendorAddtlAddressRecordsResult.Clear()

		Dim _
		 Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
		SearchSocket.SendCommand(Task, New ServerCommandInfo(Task, "50", "04", "00", "N", ReqString))

		While _IsSearching
			Application.DoEvents()
		End While
		While _IsProcessing
			Application.DoEvents()
		End While

		EntryPoint.__ServerCallInProgress = False
		ServerCallInProgressLogger(CallerIdentification, False, False)

		Return _GetVendorAddtlAddressRecordsResult

	End Function

	''' <summary>
	''' Unlike the other handlers, this one checks only the composed key.
	''' </summary>
	Private Shared Sub ProcessGetVendorAddtlAddressRecords(ByVal sender As Object, ByRef MH As MessageHeaderNET,
	 ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)

		Const ServTask As String = "GLD.GLD.GENERAL.50.04"

		If Not ((Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd &
		         "." &
		         MH.strOption) = ServTask) Then _
			Exit Sub 'not ours
		Try

			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

			_IsProcessing = True
			_IsSearching = False

			Dim _
			 Recs As String() = EntryPoint._SCB.Records

			If Recs(LBound(Recs)) Is Nothing Then
				_IsProcessing = False
				Exit Sub
			End If

			Dim _
			 sList As String() = SplitRecords(Recs, VendorAddtlAddressRecord.SIZE, False)

			Dim _
			 V As VendorAddtlAddressRecord = Nothing


			' When FromString throws, V keeps its previous value or Nothing. The Add below then
			' throws on a duplicate or null key, and that exception is swallowed, so the record is
			' skipped.
			For I As Integer = 0 To sList.Length - 1

				Try
					V = VendorAddtlAddressRecord.FromString(sList(I))
				Catch ex As Exception

				End Try

				Try
					' When the same address number appears twice, the first record wins. Keys sort
					' as strings, so numbers "2" and "10" come out as "10", "2".
					_GetVendorAddtlAddressRecordsResult.Add(V.VendorAddressNumber, V)
				Catch ex As Exception

				End Try

			Next


		Catch ex As Exception

		Finally
			_IsProcessing = False
		End Try

	End Sub

#Region " Get Software Dates "

	''' <summary>
	''' Fetches the logon year's software date once per process and then returns the stored value.
	''' Because the fetch is only attempted once, a failed fetch is not retried.
	''' </summary>
	Friend Shared Function GetSoftwareDateForLogonFY() As Date

		Static alreadyFetched As Boolean = False
		If alreadyFetched Then Return _getSoftwareDateForLogonFYResult

		alreadyFetched = True

		' While this flag is set, GetSoftwareDate builds its SoftDate from the login result fields
		' instead of the general ones.
		GettingLoginDate = True
		_getSoftwareDateForLogonFYResult = GetSoftwareDate(UserYear)
		GettingLoginDate = False

		Return _getSoftwareDateForLogonFYResult

	End Function

	''' <summary>
	''' Returns the main software date for a two-digit fiscal year, using sdates as a cache keyed by
	''' FY.
	''' </summary>
	Friend Shared Function GetSoftwareDate(ByVal FY As String) As Date

		If sdates Is Nothing Then sdates = New SortedList(Of String, SoftDate)

		' Input that is not two numeric characters after trimming returns the default Date without
		' any server call.
		If Trim(FY).Length <> 2 OrElse Not IsNumeric(FY) Then Return New Date()

		If sdates.ContainsKey(FY) Then Return sdates(FY).MainSoftwareDate

		Const _
		 CallerIdentification As String = "GlobalServerCalls.GetSoftwareDate" _
		  & " GLD.GLD.GENERAL.36.01.00"
		If EntryPoint.__ServerCallInProgress Then
			If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing Then
				' Returning Nothing from a Date function gives the default Date. Nothing is
				' cached, so a later call can still fetch.
				Return Nothing
			Else
				ServerCallInProgressLogger(CallerIdentification & " waiting for an in-progress server call to complete",
				 False,
				 True)
				While EntryPoint.__ServerCallInProgress
					Application.DoEvents()
				End While
				ServerCallInProgressLogger(CallerIdentification & " is OK to continue", False, True)
			End If
		End If

		EntryPoint.__ServerCallInProgress = True
		ServerCallInProgressLogger(CallerIdentification, True, False)

		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
		EntryPoint._SCB.ResetRecords()
		AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetSoftwareDate
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

		_IsProcessing = True

		' Reset so that a reply without a date leaves ZERO_DATE and not a previous year's value.
		_getSoftwareDateResult = TELTANORDateTimePicker2.ZERO_DATE
		Dim _
		 Task As New ServerTaskInfo("GLD", "GLD", "GENERAL")
		' This call always uses EntryPoint._MySocketProxy, and FY itself is the request data.
		EntryPoint._MySocketProxy.SendCommand(Task, New ServerCommandInfo(Task, "36", "01", "00", "Y", FY))

		While _IsProcessing
			Application.DoEvents()
		End While

		EntryPoint.__ServerCallInProgress = False
		ServerCallInProgressLogger(CallerIdentification, False, False)

		' The From and To values come from the same set of fields as the main date, chosen by
		' GettingLoginDate.
		If GettingLoginDate Then

			Dim sdate As New SoftDate(FY, _getLoginSoftwareDateResult, _getLoginSoftwareDateResultFrom,
			 _getLoginSoftwareDateResultTo)

			' Every completed fetch is cached, even one that left ZERO_DATE, so that year is not
			' asked for again.
			sdates.Add(FY, sdate)
			Return _getLoginSoftwareDateResult

		Else

			Dim sdate As New SoftDate(FY, _getSoftwareDateResult, _getSoftwareDateResultFrom, _getSoftwareDateResultTo)

			sdates.Add(FY, sdate)
			Return _getSoftwareDateResult

		End If

	End Function


#End Region

End Class
