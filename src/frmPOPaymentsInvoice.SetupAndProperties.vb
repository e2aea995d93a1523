Imports System.Collections.Generic
Imports DrawControlLibrary
Imports TELTANORSystem
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports qssnetwcfserviceswrapper
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class frmPOPaymentsInvoice
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region " Controls "

#End Region

#Region " IDataForm Methods and Properties "

#Region " Property Members "

#Region " Many bjects"
    Private _CurrAccountLineNumber As Integer
    Property CurrAccountLineNumber() As Integer
        Get
            Return _CurrAccountLineNumber
        End Get
        Set(value As Integer)
            _CurrAccountLineNumber = value
        End Set
    End Property
#End Region

#Region " Many object"
    Private _currPurchaseOrderRecord As PurchaseOrderInfo

    Public Property CurrPurchaseOrderRecord() As PurchaseOrderInfo
        Get
            Return _currPurchaseOrderRecord
        End Get
        Set(value As PurchaseOrderInfo)
            _currPurchaseOrderRecord = value
            ' A missing record or a header year that is not numeric, such as a blank one, falls
            ' back to the user's working year, so CurrFY is always set.
            If _currPurchaseOrderRecord IsNot Nothing AndAlso IsNumeric(_currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear) Then
                CurrFY = _currPurchaseOrderRecord._PurchaseOrder.POHeaderRec.PohxYear
            Else
                CurrFY = TELTANORNetBase.TELTANORClass.UserYear
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the current purchase order as the form's data object for IDataForm callers.
    ''' </summary>
    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return CurrPurchaseOrderRecord
        End Get
    End Property

#End Region

#End Region

#Region " Form Methods"

    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        IsDirty = False
    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm
        ' Passing Nothing clears the status message. Only the payments grid is cleared; the vendor
        ' and use-tax combos keep their contents.
        DisplayStatus(Nothing)
        qgPOPayments.ClearGrid()
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        Close()
    End Sub

    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        ' The caller is stored before closing so that closing handlers can see who requested the
        ' close.
        _closeCaller = caller
        CloseForm()
    End Sub

    Private Sub DisplayMode(ByVal theMode As ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        ' The status strips are built on first use, so a mode can be displayed before setup has
        ' run. Setup and panel errors are swallowed so that a status display never stops the form.
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch ex As Exception
            End Try
        End If

        Try
            _SSManager.DataAccessModePanel.Visible = True
            ' In CUSTOM mode only extraMessage is shown. An empty extraMessage leaves the previous
            ' panel text in place.
            If theMode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CUSTOM Then
                If extraMessage <> "" Then
                    _SSManager.DataAccessModePanel.Text = extraMessage
                End If
                Exit Sub
            End If
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Data Access Methods"

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        ' This form does not delete records; it always reports False.
        Return False
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        ' The data argument is ignored and no deletion is performed.
        DeleteData()
    End Function

#End Region

#End Region

#Region " ***IDataForm Events***"

    Public Event DataFormClosed As IDataForm.DataFormClosedEventHandler Implements IDataForm.DataFormClosed
    Public Event DataFormClosing As IDataForm.DataFormClosingEventHandler Implements IDataForm.DataFormClosing
    Public Event DataFormShown As IDataForm.DataFormShownEventHandler Implements IDataForm.DataFormShown
    Public Event DataObjectChanged As IDataForm.DataObjectChangedEventHandler Implements IDataForm.DataObjectChanged

#End Region

#Region " ***Variables***"

    Private _currPOPaymentRecords As POManager.POPaymentRecords
    Private _currVendorRecord As GlobalServerCalls.VendorRecord
    Private _currVendorAddtlAddresses As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
    Private _closeCaller As Object
    Private _ignoreVendorAddressNoComboChange As Boolean
    Private _SSManager As TELTANORNetBase.TELTANORStatusStripManager

    ''' <summary>
    ''' Amounts per PO account line, indexed by line number: the line's PO amount, its
    ''' encumbrance, the payment, the offset payment, and whether the line's overdraft was
    ''' overridden.
    ''' </summary>
    Private _POAmounts() As Decimal
    Private _EncPaymentAmounts() As Decimal
    Private _PaymentAmounts() As Decimal
    Private _OffsetPaymentAmounts() As Decimal
    Private _OverridePaymentAmounts() As Boolean

    ''' <summary>
    ''' Account control used only to format and unformat account classes; never shown.
    ''' </summary>
    Private internalAcctControl As TELTANORSystem.GUI.Controls.TELTANORAccountClass

    ''' <summary>
    ''' Index in the PO's AccountInfo of the account line being paid.
    ''' </summary>
    Private _AIIndex As Integer

#End Region

#Region " ***Routines***"

#Region " User Defined Procedures"

    ''' <summary>
    ''' Lists the use-tax flags "N", "Y", "1" and "2". "N" is always listed without a rate. "Y" is
    ''' always listed with its raw rate. "1" and "2" appear only when their computed rate is above
    ''' zero, formatted to three decimals; for example, a rate of 7.25 shows as "1 - 7.250".
    ''' </summary>
    Private Sub PopulateUseTaxFlags()
        Dim PORecord As POManager.POPaymentRecord = New POManager.POPaymentRecord()
        Dim validItems() As String = {"N", "Y", "1", "2"}
        ' Index 0 is "N", which stays selected unless the vendor's default flag is found in the
        ' list.
        Const nDefaultItem As Integer = 0
        Dim i As Integer

        'Clear the combo.
        Try
            ' Clearing errors are ignored so the list is still rebuilt.
            qcbUseTax.Clear()
        Catch ex As Exception
        End Try

        'Add the combo items.
        For i = 0 To validItems.Length - 1
            'Calculate the UT to display it.
            If i > 0 Then

                ' One scratch record is reused for every flag. Its flag is set and written back
                ' before ComputeUTax, so each computed rate belongs to that flag.
                Dim payment As GLDSYS.PO_PAYMENT = PORecord.Value
                payment.Flag = validItems(i)
                PORecord.Value = payment
                ComputeUTax(PORecord)

                'Write the flags.
                If validItems(i) = "Y" Then
                    qcbUseTax.AddItem(PORecord.Value().Flag & " - " & PORecord.Value().UTrate.ToString(), PORecord.Value().Flag)
                ElseIf PORecord.Value().UTrate > 0 Then
                    qcbUseTax.AddItem(PORecord.Value().Flag & " - " & FormatNumericString(PORecord.Value().UTrate, "#0.000"), PORecord.Value().Flag)
                End If

            Else
                'Flag N.
                qcbUseTax.AddItem(validItems(i), validItems(i))
            End If
        Next i

        ''Select the item normally.
        qcbUseTax.SelectedIndex = nDefaultItem

        'Set the vendor record Ut flag.
        If Not CurrVendorRecord Is Nothing Then
            Dim sDftItem As String = CurrVendorRecord.Value.UtDftFlag
            Try
                ' If the vendor's default flag is not listed, the error is ignored and "N" stays
                ' selected.
                SelectItemByTag(qcbUseTax, sDftItem)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub FormatNumericFields()
    End Sub


    'Starting with the CurrVendorRecord, resolves the remit and address info to be displayed in the vendor box.
    'If the CurrVendorRecord is null, the function returns null.
    Private Function getVendorAddressFromVendorRecord() As String

        ' Returns Nothing when no vendor record is loaded. Otherwise the address number is the
        ' combo text before the first space, so "03  Main Office" resolves address "03".
        getVendorAddressFromVendorRecord = Nothing

        If _currVendorRecord Is Nothing Then Exit Function

        'Note that there is no fallback code below.  If the CurrVendorAddtlAddresses is empty (no additional addresses)
        'then the user must not have found an address row.  The home address is handled in PopulateVendorAddressNumbers.

        getVendorAddressFromVendorRecord = ResolvedRemitNameAndAddress(_currVendorRecord.Value, _currVendorAddtlAddresses, Split(qcbVendorAddress.Text, " ")(0), False, True)

    End Function


    'Fill the qcbVendorAddress combobox with VENDOR_ADDR_TBL and VENDOR_ADDL_ADDR_TBL data.
    Private Sub PopulateVendorAddressNumbers()
        ' This flag suppresses vendor-address change handling while the list is rebuilt. It must
        ' be cleared before any selection is made, otherwise that selection is ignored.
        _ignoreVendorAddressNoComboChange = True

        'Clear the combo box.
        qcbVendorAddress.Clear()

        'First add the prefix and name in the search.
        If Not CurrVendorRecord Is Nothing Then

            'NFC 3.0 - Change of plans...add the alternate remit name if it's there.
            If Trim(CurrVendorRecord.Value.Rname) <> "" Then
                ' Entry "00" is the vendor's own address. The alternate remit name takes
                ' precedence over the vendor name, and with neither, only the number is listed.
                qcbVendorAddress.AddItem("00" & "  " & Trim(CurrVendorRecord.Value.Rname), "00")
            ElseIf Trim(CurrVendorRecord.Value.Name) <> "" Then
                qcbVendorAddress.AddItem("00" & "  " & Trim(CurrVendorRecord.Value.Name), "00")
            Else
                qcbVendorAddress.AddItem("00", "00")
            End If

        End If

        'Check whether the vendor has additional addresses.
        If Not VendorHasAddtlAddresses() Then
            ' The flag is cleared before the selection below so that the change is handled.
            _ignoreVendorAddressNoComboChange = False

            'NFC 2.0 - Only make a selection if there is one.
            If qcbVendorAddress.ListCount > 0 Then
                ' Moving to -1 first forces a change event even when index 0 was already selected.
                qcbVendorAddress.SelectedIndex = -1
                qcbVendorAddress.SelectedIndex = 0
            End If

            qlAddressCount.Text = If(qcbVendorAddress.ListCount > 0, "1 Address", "No Addresses")

            Exit Sub
        End If

        'Now add the rest of the numbers from the database.
        Dim nCount As Integer = 0
        ' SortedDictionary enumerates by key, so additional addresses are listed in ascending
        ' address-number order after the "00" entry.
        For Each address As KeyValuePair(Of String, GlobalServerCalls.VendorAddtlAddressRecord) In CurrVendorAddtlAddresses

            nCount = nCount + 1

            'hmm...00 is explicitly reserved in the additional address table for the company
            'home address.  In the future can be avoided in this code...however the tricky bit is that
            'the XML from the vendor returns a <VendorAddtlAddress> element for the default address
            'with address number 00 and is checked elsewhere in the codebase as that.

            'Fill the combo box;  include dash and spaces to include address number and name
            qcbVendorAddress.AddItem(address.Key & "  " & Trim(address.Value.VendorName), address.Key)

        Next

        'Attempt to autolengthen this field...
        SetDroppedWidth(qcbVendorAddress, True)

        ' The flag is cleared before PresetVendorAddress so that the address it selects is
        ' processed as a normal change.
        _ignoreVendorAddressNoComboChange = False

        'If PO does not come with a set Remit to, then preset it.  If a default was set in PO_REQ_LOG_TBL, then use it.  If default was not set, use first array row in the grid.
        'Also, if the CAS is blank, but the other panels contain vendor numbers, preset the address_id to autofind the override addr_id field.
        PresetVendorAddress()

        'Show the address count.
        Select Case qcbVendorAddress.Items.Count
        ' The count includes the "00" vendor entry, so one additional address shows "2 Addresses".
        Case 0
            qlAddressCount.Text = "No Addresses"
        Case 1
            qlAddressCount.Text = "1 Address"
        Case Else
            qlAddressCount.Text = qcbVendorAddress.Items.Count.ToString() & " Addresses"
        End Select

    End Sub


    'Returns true if the current vendor has vendor_addl_address records.
    Private Function VendorHasAddtlAddresses() As Boolean


        ' A missing dictionary counts the same as an empty one.
        If CurrVendorAddtlAddresses IsNot Nothing AndAlso CurrVendorAddtlAddresses.Count > 0 Then
            VendorHasAddtlAddresses = True
        Else
            VendorHasAddtlAddresses = False
        End If

    End Function

    Public Property CurrVendorRecord() As GlobalServerCalls.VendorRecord
        Get
            Return _currVendorRecord
        End Get
        Set(ByVal Value As GlobalServerCalls.VendorRecord)
            ' CurrVendorAddtlAddresses must be set before this property, because
            ' PopulateVendorAddressNumbers reads it immediately. Use-tax flags are built last and
            ' read UtDftFlag from the record assigned just above.
            _currVendorRecord = Value
            PopulateVendorAddressNumbers()
            Populate1099Flags()
            PopulateUseTaxFlags()
        End Set
    End Property

#End Region

#Region " Status Strip"

    Private Sub SetUpStatusStrips()
        If _SSManager Is Nothing Then
            ' _SSManager must be assigned before DisplayMode is called below. DisplayMode calls
            ' this routine whenever _SSManager is Nothing, so reordering these steps would make
            ' the two call each other endlessly.
            _SSManager = New TELTANORNetBase.TELTANORStatusStripManager(Me)
        End If
        _SSManager.SetUpStatusStrips(True, True, True, True, True, True, True, True, True, ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.DATA_ENTRY, _mode)
        ' The override suffix is shown only when a real mode is set; in mode NONE the suffix is
        ' dropped.
        If _IsOverrideMode AndAlso Mode <> ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.NONE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If
        _SSManager.DataAccessModePanel.TextAlign = ContentAlignment.TopLeft
        AddMessagePanelHandlers()
    End Sub

    Private Sub AddMessagePanelHandlers()
        Try
            AddHandler _SSManager.MessagePanel.Click, AddressOf MessagePanel_Click
            AddHandler _SSManager.MessagePanel.MouseUp, AddressOf MessagePanel_MouseUp
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MessagePanel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim statusMessage As String = _SSManager.getStatusMessage()
            ' With no status message, no dialog is shown.
            If statusMessage = "" Then
                Exit Sub
            End If
            ' Sentences separated by a period and two spaces are put on separate lines, so "Saved.
            ' Check totals" shows as two lines.
            MessageBox.Show(Replace(statusMessage, ".  ", vbCrLf), "Status Message (Press Ctrl+C to Copy)", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MessagePanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub

#End Region

#Region " Icons"

    Private Sub SetupIcons()
        Icon = TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQSSACCOUNTSPAYABLE24")
        SetupMenuAndButtonAuto(SaveAndReturnMenuItem, tsbSaveandReturn, "icoRETURN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(SaveAndStayMenuItem, tsbSaveandStay, "icoFLOPPY24", Nothing, Nothing)
        SetupMenuAndButtonAuto(ExitMenuItem, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PrintScreenMenuItem, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmGridOutput, tsbGridOutput, "icoTABLE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmInstaprint, tsbInstaprint, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(FirstRecordMenuItem, tsbFirst, "icoFIRST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(PreviousRecordMenuItem, tsbPrevious, "icoPREVIOUS24", Nothing, Nothing)
        SetupMenuAndButtonAuto(NextRecordMenuItem, tsbNext, "icoNEXT24", Nothing, Nothing)
        SetupMenuAndButtonAuto(LastRecordMenuItem, tsbLast, "icoLAST24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmPOQuickViewCurrent, tsbPOQuickViewCurrent, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmNextPOGet, tsbNextPOGet, "icoBINOCULRGO24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmNextPOQuickView, tsbNextPOQuickView, "icoWRITE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmShowAllPayments, tsbShowAllPayments, "icoWHOLEPAGE24", Nothing, Nothing)
        SetupMenuAndButtonAuto(tsmNotes, Nothing, "icoBOOK24", Nothing, tsbNotes)
        SetupMenuAndButtonAuto(tsmAttachments, tsbAttachments, "icoFOLDER24", Nothing, Nothing)
        SetupMenuAndButton(tsmVerifyData, tsbVerifyData, "icoCHECKSINGLE24", "", Nothing)
        SetupMenuAndButtonAuto(tsmSaveAndNext, tsbSaveAndNext, "icoBINOCULRSAVE124", Nothing, Nothing)
        ' The override button has no paired menu item, so its image is set directly rather than
        ' through SetupMenuAndButtonAuto.
        tsbOverrideValue.Image = TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap()
        qcbBatchRefresh.Image = TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH16").ToBitmap()
    End Sub

#End Region

#Region " Override"

    Private Sub ValidateOverride(ByVal alert As Boolean)
        frmOverridePassword.PromptForPassword(Me)
        Dim enteredPassword As String = frmOverridePassword.Password
        Dim overridePassword As String = objDistrict.OveridePwd
        ' Any attempt replaces the previous state: a wrong password switches override mode off
        ' even if it was already on.
        _IsOverrideMode = (enteredPassword = overridePassword)
        If _IsOverrideMode Then
            ' The menu item is only disabled here, never re-enabled; the OverrideMode setter is
            ' the path that enables it again.
            OverridePWMenuItem.Enabled = False
        End If
        If _IsOverrideMode AndAlso Mode <> ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.NONE Then
            DisplayMode(Mode, " - Override Mode")
        Else
            DisplayMode(Mode, "")
        End If
        If alert AndAlso Not _IsOverrideMode Then
            MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Override Failed")
        End If
        ' OverrideModeChanged is raised only when the form has an Owner, whether the attempt
        ' succeeded or failed.
        If Owner IsNot Nothing Then
            RaiseEvent OverrideModeChanged(_IsOverrideMode)
        End If
    End Sub

#End Region


#End Region

#Region " ***Properties***"

    Public Property CallingForm() As Form
        Get
            Return _callingForm
        End Get
        Set(ByVal Value As Form)
            _callingForm = Value
        End Set
    End Property


    Public Property CurrPOPaymentRecords() As POManager.POPaymentRecords
        Get
            Return _currPOPaymentRecords
        End Get
        Set(ByVal Value As POManager.POPaymentRecords)
            _currPOPaymentRecords = Value
        End Set
    End Property


    Public Property CurrVendorAddtlAddresses() As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord)
        Get
            Return _currVendorAddtlAddresses
        End Get

        Set(ByVal Value As SortedDictionary(Of String, GlobalServerCalls.VendorAddtlAddressRecord))
            _currVendorAddtlAddresses = Value
        End Set
    End Property


    ''' <summary>
    ''' The software date is shared by all instances of the form and can only be set from within
    ''' this class.
    ''' </summary>
    Public Shared Property CurrSoftwareDate() As DateTime
        Get
            Return _currSoftwareDate
        End Get
        Private Set(ByVal Value As DateTime)
            _currSoftwareDate = Value
        End Set
    End Property

    Public Property OverrideMode() As Boolean
        Get
            Return _IsOverrideMode
        End Get
        Set(value As Boolean)
            ' This setter does not raise OverrideModeChanged, so an owner that pushes the value in
            ' is not notified back.
            _IsOverrideMode = value
            OverridePWMenuItem.Enabled = Not _IsOverrideMode
            If _IsOverrideMode AndAlso Mode <> 0 Then
                DisplayMode(Mode, " - Override Mode")
            Else
                DisplayMode(Mode, "")
            End If
        End Set
    End Property


#End Region


#Region " Events "

    Public Event OverrideModeChanged As OverrideModeChangedEventHandler
    Public Event NotesWereViewed As NotesWereViewedEventHandler

#End Region

    End Class
