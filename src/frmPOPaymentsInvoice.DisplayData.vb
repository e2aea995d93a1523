Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports CybeLia.modViewFilesSupport
Imports CybeLia.modGlobal

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Form Variables"

    Private _apyauditexists As Boolean    'add 1/20/2023

    Private _CurrFY As String
    Private _ATTCHPO As Boolean
    Private _ATTCHPM As Boolean
    Private _ATTCHRQ As Boolean

#End Region

#Region "Form Properties"

#End Region

#Region "Interface Implementations"

    Public Sub DisplayData() Implements IDataForm.DisplayData
        Dim currVendorRecord As GlobalServerCalls.VendorRecord
        Dim currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)

        ' Any exception while resetting the entry fields is swallowed, and the resets after the
        ' failing line are skipped; loading continues below either way.
        Try

            qtbPayment.Text = ""

            ' Two separate preference sets apply: the IP set when _PrefReuseIP is on, the plain
            ' set otherwise. Each covers the same description, batch and invoice date fields.
            Select Case _PrefReuseIP
                Case True
                    ' Reset Values Based Upon What User Has Chosen Back In The Preferences

                    ' 11/19/2020; Ticket #29364 - If you have IP Entry enabled, then checking Invoice Description and Batch means that the IP screen remembers them, the payments screen doesn't.

                    ' 2/13/2015; Ticket #16986 - Handle Description
                    If Not _PrefReuseInvoiceDescriptionIP Then
                        qtbDescription.Clear()
                    End If

                    ' Batch Number
                    ' REMOVED SECOND CONDITION 12/18/2017; Ticket #24657
                    If Not _PrefReuseBatchIP Then
                        qcbBatchNumber.Text = ""
                    End If

                    ' Invoice Date
                    If Not _PrefReuseInvoiceDateIP Then
                        qdpInvoiceDate.Value = CurrSoftwareDate
                    Else
                        qdpInvoiceDate.Value = ReuseInvoiceDateIP
                    End If

                Case False
                    ' Reset Values Based Upon What User Has Chosen Back In The Preferences
                    ' If Reuse... Is, Then Do Not Set PostLook Date, PostLook Audit Period or PostLook Yr/Prd Values Here

                    ' 2/13/2015; Ticket #16986 - Handle Description
                    If Not _PrefReuseInvoiceDescription Then
                        qtbDescription.Clear()
                    End If

                    ' REMOVED SECOND CONDITION 12/18/2017; Ticket #24657
                    If Not _PrefReuseBatch Then
                        qcbBatchNumber.Text = ""
                    End If

                    ' Invoice Date
                    If Not _PrefReuseInvoiceDate Then
                        qdpInvoiceDate.Value = CurrSoftwareDate
                    Else
                        qdpInvoiceDate.Value = ReuseInvoiceDate
                    End If


            End Select
            'clear out date 10/14/2010
            qdpPaymentDue.ClearDate()

            'NO need to try and set a def batch number.cuz this can break payments...the user should be able to pick from all batches

            'Need to clear the form every time.
            qcbDiscountFlag.Checked = False
            ' The discount fields are emptied on every load, whatever the reuse preferences say.
            qtbDiscount.Text = ""
            ' Fixed positions are selected, so qcbStatus needs at least one item and qcbUseTax and
            ' qcb1099 at least two. Otherwise the assignment throws and the later resets in this
            ' block are skipped.
            qcbStatus.SelectedIndex = 0
            qcbUseTax.SelectedIndex = 1
            qcb1099.SelectedIndex = 1
        Catch ex As Exception
        End Try

        ' Balances are requested with the year and number from _POData.
        CurrPurchaseOrderRecord.GetPOPaymentBalances(_MySocketProxy, UserDiNo, _POData._PurchaseOrder.POHeaderRec.PohxYear, _POData._PurchaseOrder.POHeaderRec.PohxNo, "0000", "0")
        Call AddAccountInfoToGrid()

        'Check For Existence Of Any Notes for this PO(Other Invoices under the same PO) 8/10/2010
        Call CheckForNotes()

        ' The use tax amount is reset on every load, so an earlier payment's amount never carries
        ' over.
        qlUseTaxAmount.Text = "$0.00"

        ' Vendor information.
        Dim currVendorNo As String
        'Get the Vendor Deleted Field.
        currVendorNo = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeNo
        currVendorRecord = GlobalServerCalls.GetVendorRecord(_MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(UserDiNo, currVendorNo))

        ' The stored vendor record and addresses are replaced only when a record is found. A
        ' failed lookup keeps whatever was loaded before.
        If currVendorRecord IsNot Nothing Then
            _currVendorRecord = currVendorRecord
            ' Retrieve the addresses here (they will be filtered later).
            currVendorAddtlAddresses = GlobalServerCalls.GetVendorAddtlAddressRecords(_MySocketProxy, New GlobalServerCalls.GetVendorAddtlAddressRecordParms(UserDiNo, currVendorNo, Nothing))
            _currVendorAddtlAddresses = currVendorAddtlAddresses
        End If

        ' Every label and lookup below reads from CurrPurchaseOrderRecord, so when it is missing
        ' or its PO number is not numeric, it is replaced with _POData before any of them run.
        If CurrPurchaseOrderRecord Is Nothing OrElse Not IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo) Then
            ' Use the default if our more complex object isn't available.
            CurrPurchaseOrderRecord = _POData
        End If

        qlPONumber.Text = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo & " - " & CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxDesc


        ' 1/20/2023; Ticket #31192 - Do the new APY Audit. 
        If UserSecurityManager.USERSEC_APYAUDIT.APYAuditActivated Then
            ' The audit is checked against the PO number and the full year derived from UserYear.
            Dim reqForAuditLabel As New TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsRequestDto
            Dim APAudit As TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto
            Dim apAuditInfo As String = ""
            Dim APAuditReturn As Boolean
            Dim APAuditWebAPI As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.Finance.AccountsPayable.APAuditDetailsDto)

            ' Convert.ToInt16 throws when UserDiNo is not numeric or falls outside -32768 to
            ' 32767, so the audit lookup then never reaches the server.
            reqForAuditLabel.DiNo = Convert.ToInt16(UserDiNo)
            reqForAuditLabel.Reference = CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo
            reqForAuditLabel.YrNo = Convert.ToInt32(GetFullYear(UserYear))


            APAudit = Nothing
            ' The audit label is shown only when a record comes back with AuditStatus "N". A
            ' failed or empty lookup hides it, so a label left over from an earlier order is
            ' cleared.
            APAuditReturn = APAuditWebAPI.GetRecordFromQuery("/accountspayable/GetAPAuditDetails", APAudit, apAuditInfo, reqForAuditLabel)
            If APAuditReturn Then
                'If we have an APAudit Record make sure the status = N then turn on the AUdit Label
                If APAudit.AuditStatus = "N" Then
                    lblAudit.Visible = True
                Else
                    lblAudit.Visible = False
                End If
            Else
                'If Return = false or Doesn't exist I can assume no APY Audit Record Exists
                lblAudit.Visible = False
                _apyauditexists = False
            End If
        End If

        ' The requisition label shows ReqNumber, while the attachment lookup below uses PohxReqNo.
        qlReqNum.Text = CurrPurchaseOrderRecord._PurchaseOrder.ReqNumber

        ' Vendor Name.
        qlVendorID.Text = _currVendorRecord.Value.No & " - " & _currVendorRecord.Value.Name
        ' The hold message comes straight from the vendor record and is shown even when it is
        ' empty.
        lblWithhold.Text = _currVendorRecord.HoldMessage

        ' 6/25/2018; Ticket #25580
        qlVendorDeleted.Visible = HPYesNoToBoolean(_currVendorRecord.Value.Deleted)

        'vendor address 4/16/2018
        CoreRoutines.GetFixedLengthString(Trim(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxVeAddrNo), 2, "0"c, False)


        'Reselect the Batch Number if Reusing from the Preferences
        Select Case _PrefReuseIP
            ' This second pass runs after the grid, notes and vendor are loaded. The batch is
            ' reselected by its text, and the change handler is called directly with no sender so
            ' dependent fields refresh as if the user had picked it.
            Case True
                If _PrefReuseBatchIP Then
                    SelectItemByString(qcbBatchNumber, ReuseBatchIP, True, True, -1)
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())
                End If
                If _PrefReuseInvoiceDescriptionIP Then
                    If qtbDescription.Text.Trim = "" Then   'should only reuse description if there is nothing in it 6/19/2014
                        qtbDescription.Text = ReuseInvoiceIP
                    End If
                End If
                If _PrefReuseInvoiceDateIP = True AndAlso Not isZeroDate(ReuseInvoiceDate) Then
                    qdpInvoiceDate.Value = ReuseInvoiceDateIP
                Else
                    qdpInvoiceDate.Value = frmChangePOPaymentX.CurrSoftwareDate
                End If
            Case False
                If _PrefReuseBatch Then
                    SelectItemByString(qcbBatchNumber, ReuseBatch, True, True, -1)
                    qcbBatchNumber_SelectedIndexChanged(Nothing, New System.EventArgs())
                End If
                If _PrefReuseInvoiceDescription Then
                    If qtbDescription.Text.Trim = "" Then   'should only reuse description if there is nothing in it 6/19/2014
                        qtbDescription.Text = ReuseInvoice
                    End If
                End If
                ' The reused date is applied only when it is not a zero date. Otherwise the
                ' software date is used, so the invoice date always ends up set.
                If _PrefReuseInvoiceDate = True AndAlso Not isZeroDate(ReuseInvoiceDate) Then
                    qdpInvoiceDate.Value = ReuseInvoiceDate
                Else
                    qdpInvoiceDate.Value = frmChangePOPaymentX.CurrSoftwareDate
                End If
        End Select

        Dim rtnstr As String = ""
        Dim _attchpmDocs As String = ""
        Dim _attchpoDocs As String = ""
        Dim _attchREQDocs As String = ""

        'check record security
        _ATTCHPO = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.PurchaseOrder, True))
        _ATTCHRQ = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.Requisition, True))
        _ATTCHPM = _USERSEC_ATTACH(DocumentTypeAsValue(DocumentType.POPayments, True))

        'look for attachments
        If _ATTCHPO AndAlso _MySocketProxy.ServerDataType.Trim = "QDBI" Then
            Try
                ' The viewer is created once and reused until it is disposed. The handler is
                ' removed before it is added, so it is never attached twice.
                If _VFQ_PO Is Nothing OrElse _VFQ_PO.IsDisposed Then
                    _VFQ_PO = New frmViewFilesQuick
                    RemoveHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                    AddHandler _VFQ_PO.RecordsChanged, AddressOf QuickViewRecordsChangedPO
                End If
            Catch ex As Exception

            End Try
            _VFQ_PO.GetAttachmentData(DocumentTypeAsValue(DocumentType.PurchaseOrder, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, UserDiNo, CurrFY)
            If _VFQ_PO.FileReceived Then
                _attchpoDocs &= "PO: Y (" & _VFQ_PO.FileReceivedCount & ")"
            Else
                _attchpoDocs &= "PO: N"
            End If
        End If

        If _ATTCHPM AndAlso _MySocketProxy.ServerDataType.Trim = "QDBI" Then
            Try
                If _VFQ_PM Is Nothing OrElse _VFQ_PM.IsDisposed Then
                    _VFQ_PM = New frmViewFilesQuick
                    RemoveHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                    AddHandler _VFQ_PM.RecordsChanged, AddressOf QuickViewRecordsChangedPM
                End If
            Catch ex As Exception

            End Try
            _VFQ_PM.GetAttachmentData(DocumentTypeAsValue(DocumentType.POPayments, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxNo, UserDiNo, CurrFY)
            If _VFQ_PM.FileReceived Then
                _attchpmDocs &= "PM: Y (" & _VFQ_PM.FileReceivedCount & ")"
            Else
                _attchpmDocs &= "PM: N"
            End If
        End If

        If _ATTCHRQ AndAlso _MySocketProxy.ServerDataType.Trim = "QDBI" Then
            Try
                If _VFQ_REQ Is Nothing OrElse _VFQ_REQ.IsDisposed Then
                    _VFQ_REQ = New frmViewFilesQuick
                    RemoveHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                    AddHandler _VFQ_REQ.RecordsChanged, AddressOf QuickViewRecordsChangedREQ
                End If
            Catch ex As Exception

            End Try
            'check the PO header req #  CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo
            'if numeric get the files else no reason to check if empty or 0 or spaces
            If IsNumeric(CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo) = True Then
                _VFQ_REQ.GetAttachmentData(DocumentTypeAsValue(DocumentType.Requisition, False), CurrPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxReqNo, UserDiNo, CurrFY)
                If _VFQ_REQ.FileReceived Then
                    _attchREQDocs &= "REQ: Y (" & _VFQ_REQ.FileReceivedCount & ")"
                Else
                    _attchREQDocs &= "REQ: N"
                End If
            Else
                'no requistion number is in the PO...can't check anything
            End If

        End If

        'get string for attachment files
        If _attchpoDocs <> "" Then
            ' The parts are joined with ", " in the order PO, PM, REQ, skipping any that did not
            ' run. For example, a PO with 2 files, no payment files and no requisition check gives
            ' "Attach PO: Y (2), PM: N".
            rtnstr = _attchpoDocs
        End If

        If _attchpmDocs <> "" Then
            If rtnstr = "" Then
                rtnstr = _attchpmDocs
            Else
                rtnstr &= ", " & _attchpmDocs
            End If
        End If

        If _attchREQDocs <> "" Then
            If rtnstr = "" Then
                rtnstr = _attchREQDocs
            Else
                rtnstr &= ", " & _attchREQDocs
            End If
        End If

        If rtnstr <> "" Then
            rtnstr = "Attach " & rtnstr
        End If

        ' This is assigned even when empty, so the text from a previous order never stays on the
        ' link.
        lnkAttachments.Text = rtnstr


    End Sub

#End Region

End Class
