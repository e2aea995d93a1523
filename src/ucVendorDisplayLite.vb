' Lets the user enter a vendor number, loads that vendor's record from the server for the current
' DI number, and shows its name and whether it is inactive. A typed number is loaded when Enter is
' pressed or when focus leaves the box, and any edit throws away the record already loaded. The
' binoculars button opens an external lookup window, and a BackgroundWorker polls it for a chosen
' vendor, then hands the result back to the UI thread through BeginInvoke. Every load path ends in
' UpdateVendorInformation, which sets _CurrVendorRecord, _VendorValid and _InValidReason for the
' read-only properties. The host form is told about changes through the events.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports CybeLia.GlobalServerCalls

Public Class ucVendorDisplayLite
    ''' <summary>
    ''' Nothing until a lookup succeeds. The Validating handler compares its No and DiNo with the
    ''' box and the current DI to decide whether to query again.
    ''' </summary>
    Dim _CurrVendorRecord As VendorRecord
    Dim _DiNo As String
    Dim _ShowWarningColor As Boolean
    ''' <summary>
    ''' Set True once a vendor picked in the lookup window has been applied on the UI thread.
    ''' </summary>
    Dim _ReadyToProcessData As Boolean
    Dim _VendorValid As Boolean
    Dim _InValidReason As InvalidReasons

    ''' <summary>
    ''' Shared between the UI thread and the polling worker. StopVendorLookup sets it so the DoWork
    ''' loop ends without a vendor.
    ''' </summary>
    Dim _IsVendorLookupFinished As Boolean
    Dim _VendorLookupVisible As Boolean = True
    Dim _Editable As Boolean = True

    Private _numpadPlusDown As Boolean
    Private _UseTimer As Boolean
    ''' <summary>
    ''' The reason recorded with each validity change. InvalidReasonText turns it into a user
    ''' message.
    ''' </summary>
    Friend Enum InvalidReasons
        VendorIsValid
        NoEntry
        NoSearch
        NotOnFile
        Inactive
    End Enum

    Public Event _VendorNumberChanged(ByVal VendorNumber As String, ByVal vendorType As String)
    Public Event _VendorNumberCleared()
    Public Event _Message(ByVal Msg As String)
    Public Event _VendorLookupStarted()
    Public Event _VendorLookupFinished()
    Public Event _ShouldISkipValidation(ByRef SkipValidation As Boolean)

#Region "Clear form related functions/subprocs"

    ''' <summary>
    ''' Clearing the number also resets the record and validity. Once the box is empty, ValidVendor
    ''' records NoEntry, because IsNumeric("") is False.
    ''' </summary>
    Private Sub ClearForm(ByVal ClearVendorNumberAlso As Boolean)

        lblVendorValid.Text = ""
        qlVendorName.Text = ""

        If ClearVendorNumberAlso = True Then
            _CurrVendorRecord = Nothing
            qtbVendorNumber.Clear()
            _VendorValid = ValidVendor()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Only a missing record or a record with no number counts as not found. The reason is
    ''' NotOnFile if the box holds a number and NoEntry otherwise. Deleted = "Y" marks the vendor
    ''' inactive, shows the red label and raises the message text straight away.
    ''' </summary>
    Private Function ValidVendor() As Boolean
        If CurrVendorRecord Is Nothing OrElse CurrVendorRecord.Value.No Is Nothing Then
            If IsNumeric(qtbVendorNumber.Text) Then
                _InValidReason = InvalidReasons.NotOnFile
            Else
                _InValidReason = InvalidReasons.NoEntry
            End If
            Return False
        ElseIf CurrVendorRecord.Value.Deleted = "Y" Then
            lblVendorValid.Text = "Vendor Inactive"
            lblVendorValid.ForeColor = Color.Red
            lblVendorValid.Visible = True
            _InValidReason = InvalidReasons.Inactive
            RaiseEvent _Message(InvalidReasonText(_InValidReason))
            Return False
        Else
            lblVendorValid.Text = ""
            _InValidReason = InvalidReasons.VendorIsValid
            Return True
        End If
    End Function

    ''' <summary>
    ''' Handles committing a typed number. A non-numeric entry clears the box and reports NoEntry. A
    ''' numeric entry is written back in formatted form and then loaded.
    ''' </summary>
    Private Sub GetVendorInfo()
        Dim newVen As String = FormatVendorNumber(qtbVendorNumber.Text)

        Try
            ' Dropping the record first means UpdateVendorInformation can never take its
            ' same-vendor shortcut, so a committed entry always queries the server again.
            _CurrVendorRecord = Nothing

            With qtbVendorNumber
                If Not IsNumeric(newVen) Then
                    .Clear()
                    _VendorValid = False
                    _InValidReason = InvalidReasons.NoEntry
                    RaiseEvent _VendorNumberCleared()
                Else
                    .Text = newVen
                    _VendorValid = False
                    _InValidReason = InvalidReasons.NoSearch
                    EntryPoint._mainForm.DisplayStatus("", "", False, False)
                    qlVendorName.Text = ""

                    UpdateVendorInformation(newVen)

                    ' Inactive vendors also raise _VendorNumberChanged, so the host still receives
                    ' the vendor type even though IsVendorValid is False.
                    If _VendorValid = True Then
                        RaiseEvent _VendorNumberChanged(newVen, _CurrVendorRecord.Value.VendorType)

                    ElseIf _InValidReason = InvalidReasons.Inactive Then
                        RaiseEvent _VendorNumberChanged(newVen, _CurrVendorRecord.Value.VendorType)

                    End If
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub


#Region "Vendor number events"

    Private Sub qtbVendorNumber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles qtbVendorNumber.KeyUp

        ' Enter commits the entry. Suppressing the key press keeps it from reaching the form.
        ' SelectAll lets the next typing replace the whole number.
        If e.KeyCode = Keys.Enter Then

            e.Handled = True
            e.SuppressKeyPress = True

            GetVendorInfo()
            qtbVendorNumber.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Any edit makes the loaded record stale. The reason becomes NoSearch for a number not yet
    ''' looked up, and _VendorNumberCleared lets the host drop data that depends on the vendor.
    ''' </summary>
    Private Sub qtbVendorNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles qtbVendorNumber.TextChanged

        qlVendorName.Text = ""

        _CurrVendorRecord = Nothing
        _VendorValid = False

        If IsNumeric(qtbVendorNumber.Text) Then
            _InValidReason = InvalidReasons.NoSearch
        Else
            _InValidReason = InvalidReasons.NoEntry
        End If

        RaiseEvent _VendorNumberCleared()

    End Sub

    Private Sub qtbVendorNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles qtbVendorNumber.Validating

        ' Left False unless a handler of _ShouldISkipValidation sets it through ByRef.
        Dim SkipValidation As Boolean

        'Raise event to allow subscribing class (frm) to possibly skip control validation
        'If subscribing class sets SkipValidation to true, this honors exit button even when invalid entry data
        RaiseEvent _ShouldISkipValidation(SkipValidation)
        If SkipValidation Then
            Exit Sub
        End If
        '--------------------------------------------------------------------------------------------------------
        If _CurrVendorRecord Is Nothing OrElse _CurrVendorRecord.Value.No <> FormatVendorNumber(qtbVendorNumber.Text) _
            OrElse _CurrVendorRecord.Value.DiNo <> DiNo Then
            GetVendorInfo()
        End If

    End Sub
#End Region

#Region "Click events"

    ''' <summary>
    ''' Passes the session, port, DI, year and site to the lookup wrapper, opens the lookup window,
    ''' and starts the worker that waits for the user's choice.
    ''' </summary>
    Private Sub qbtnVendorLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles qbtnVendorLookup.Click

        Try
            EnableTimer(True)

            Cursor.Current = Cursors.WaitCursor

            RaiseEvent _Message("Loading vendor lookup ...")
            ' Lets the status message and wait cursor paint before the blocking InitLookup call.
            Application.DoEvents()

            VendorLookupWrapper.SessionID = TELTANORClass.SessionID
            VendorLookupWrapper.VendorServerPort = TELTANORClass.Port
            VendorLookupWrapper.UserDI = DiNo
            VendorLookupWrapper.UserYR = TELTANORClass.UserYear
            VendorLookupWrapper.UserSite = TELTANORClass.UserSite
            VendorLookupWrapper.DATAName = "VendorList0"
            VendorLookupWrapper.DontReturnVendor = False
            VendorLookupWrapper.VendorMaint = False

            Dim ErrCode As Integer
            Try
                ' An exception from InitLookup is mapped to the same code as a plain cancel, so it
                ' only shows the cancel message. Any other non-zero code also shows a message box.
                ErrCode = VendorLookupWrapper.InitLookup()
            Catch ex As Exception
                ErrCode = 12321
            End Try

            If ErrCode = 12321 Then
                RaiseEvent _Message("Vendor Lookup cancelled")
                Exit Sub

            ElseIf ErrCode <> 0 Then
                RaiseEvent _Message("Vendor Lookup cancelled")
                MsgBox("TELTANORVendorLookup is currently in use - Please close the current TELTANORVendorLookup screen")
                Exit Sub
            End If

            RaiseEvent _VendorLookupStarted()
            _IsVendorLookupFinished = False
            VendorLookupWrapper.ReturnVendorAddress = True
            VendorLookupWrapper.ShowLookUp(Nothing)

            ' Starts the worker only when it is idle, so a second click while polling does not
            ' throw from RunWorkerAsync.
            If BackgroundWorker1.IsBusy = False Then
                BackgroundWorker1.RunWorkerAsync()
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            RaiseEvent _VendorLookupFinished()
            RaiseEvent _Message("Error loading vendor lookup")
            Cursor.Current = Cursors.Default
            EnableTimer(False)
        End Try

    End Sub


    ''' <summary>
    ''' Runs once DoWork returns, whether or not a vendor was chosen. It tells the host the lookup
    ''' is over and stops the busy animation.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker1.RunWorkerCompleted

        RaiseEvent _VendorLookupFinished()
        EnableTimer(False)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It checks VendorReturned every 100 ms until the value is
    ''' non-blank or _IsVendorLookupFinished is set.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorker1.DoWork

        Dim newVendor As String = ""
        Do Until newVendor.Trim.Length > 0 Or _IsVendorLookupFinished
            newVendor = VendorLookupWrapper.VendorReturned
            System.Threading.Thread.Sleep(100)
        Loop

        If _IsVendorLookupFinished = True Then      'In this case, vendor lookup was manually closed by the user
            Try
                BackgroundWorker1.CancelAsync()
            Catch ex As Exception

            End Try
        Else
            ' A read-only control ignores the vendor chosen in the lookup window.
            If qtbVendorNumber.Editable Then
                UpdateVendor(newVendor)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Called by the host to end a lookup. Setting the flag before closing the window makes the
    ''' polling loop exit without applying a vendor.
    ''' </summary>
    Friend Sub StopVendorLookup()
        EnableTimer(False)

        _IsVendorLookupFinished = True
        VendorLookupWrapper.CloseLookup()

        RaiseEvent _VendorLookupFinished()
    End Sub

    Private Delegate Sub UpdateVendorText(ByVal VendorNumber As String)

    ''' <summary>
    ''' The worker thread must not update controls, so the update is queued to the UI thread with
    ''' BeginInvoke.
    ''' </summary>
    Private Sub UpdateVendor(ByVal VendorNumber As String)
        Me.BeginInvoke(New UpdateVendorText(AddressOf UpdateText), VendorNumber)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A non-numeric return is treated as no choice, but _ReadyToProcessData
    ''' is still set.
    ''' </summary>
    Private Sub UpdateText(ByVal VendorNumber As String)
        RaiseEvent _VendorLookupFinished()

        If Not IsNumeric(VendorNumber) Then
            _ReadyToProcessData = True
            Exit Sub
        End If

        ' Keeps six characters starting at the third. For example, "12345678" becomes "345678".
        VendorNumber = Mid(VendorNumber, 3, 6)

        qtbVendorNumber.Text = VendorNumber
        _ReadyToProcessData = True

        UpdateVendorInformation(VendorNumber)
    End Sub
#End Region

    ''' <summary>
    ''' Loads a vendor for the host under a given DI. A non-numeric DI falls back to the session
    ''' user's DI. ClearForm(True) drops the current record first, so the reload is never skipped.
    ''' </summary>
    Friend Sub RefreshVendorInfo(ByVal newVendorNumber As String, ByVal newDiNo As String)

        Try
            EnableTimer(False)

            ClearForm(True)

            If IsNumeric(newVendorNumber) Then
                Me.qtbVendorNumber.Text = CoreRoutines.GetFixedLengthString(Trim(newVendorNumber), 6, "0"c, False)
            End If

            If Not IsNumeric(newDiNo) Then
                _DiNo = TELTANORClass.UserDiNo
            Else
                ' The DI goes through GetFixedLengthString with length 2 and fill '0', so "5" and
                ' "05" are stored the same way.
                _DiNo = CoreRoutines.GetFixedLengthString(Trim(newDiNo), 2, "0"c, False)
            End If

            UpdateVendorInformation(newVendorNumber)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The single path that loads a vendor. It returns early when the loaded record already has
    ''' this number and DI. It stops with no record for a non-numeric number or for a DI that is
    ''' non-numeric or zero. Errors are written to the console only.
    ''' </summary>
    Private Sub UpdateVendorInformation(ByVal newVendorNumber As String)

        Try
            EnableTimer(False)

            ' The number is compared as passed in, before it is formatted to six characters below.
            If Not (_CurrVendorRecord Is Nothing) AndAlso _CurrVendorRecord.Value.No = newVendorNumber _
                AndAlso _CurrVendorRecord.Value.DiNo = DiNo Then Exit Sub

            _CurrVendorRecord = Nothing
            ClearForm(True)
            _VendorValid = False

            If Not IsNumeric(newVendorNumber) Then Exit Sub

            newVendorNumber = CoreRoutines.GetFixedLengthString(newVendorNumber.Trim, 6, "0"c, False)
            qtbVendorNumber.Text = newVendorNumber

            Dim LocalDiNo As String = DiNo

            ' A DI of "00" parses to 0, so the server is never asked to search under it.
            If Not IsNumeric(LocalDiNo) OrElse CInt(LocalDiNo) = 0 Then Exit Sub

            ' Reads through the DiNo property, so an empty _DiNo uses the session user's DI.
            _CurrVendorRecord = GetVendorRecord(EntryPoint._MySocketProxy, New GetVendorRecordParms(DiNo, newVendorNumber))

            _VendorValid = ValidVendor()

            DisplayVendorData()

        Catch ex As Exception
            Console.WriteLine("ucVendorDisplay.UpdateVendorInformation(" & newVendorNumber & "): " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the loaded record. Found vendors, inactive ones included, raise _VendorNumberChanged
    ''' with the box text. Otherwise the name label reads "Vendor not on file" and any progress
    ''' display is closed.
    ''' </summary>
    Private Sub DisplayVendorData()

        EnableTimer(False)

        If CurrVendorRecord IsNot Nothing AndAlso CurrVendorRecord.Value.No IsNot Nothing Then
            qlVendorName.Text = Trim(_CurrVendorRecord.Value.Name)
            If CurrVendorRecord.Value.Deleted = "Y" Then
                lblVendorValid.Text = "Vendor is Inactive"
                lblVendorValid.ForeColor = Color.Red
                lblVendorValid.Visible = True
            Else
                lblVendorValid.Text = ""
            End If
            RaiseEvent _VendorNumberChanged(qtbVendorNumber.Text, CurrVendorRecord.Value.VendorType)
        Else
            lblVendorValid.Text = ""
            qlVendorName.Text = "Vendor not on file"
            RaiseEvent _Message("Vendor not on file")
            TELTANORGlobal.CloseProgress()
        End If
    End Sub

    Friend Sub SelectVendorNumber()
        Try
            EnableTimer(False)
            qtbVendorNumber.SelectAll()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns "" for anything non-numeric, including blank text. Otherwise it returns the trimmed
    ''' value through GetFixedLengthString with length 6 and fill '0'.
    ''' </summary>
    Private Function FormatVendorNumber(ByVal vennum As String) As String

        FormatVendorNumber = ""

        Try

            If Not IsNumeric(vennum) Then Exit Function

            FormatVendorNumber = CoreRoutines.GetFixedLengthString(Trim(vennum), 6, "0"c, False)

        Catch ex As Exception
        End Try

    End Function

#Region "Properties"

    ''' <summary>
    ''' Gold background while set, white otherwise. It only changes colour and does not affect
    ''' validation.
    ''' </summary>
    Friend Property ShowWarningColor() As Boolean
        Get
            Return _ShowWarningColor
        End Get
        Set(ByVal Value As Boolean)
            _ShowWarningColor = Value
            If Value Then
                qtbVendorNumber.BackColor = Color.Gold
            Else
                qtbVendorNumber.BackColor = Color.White
            End If
        End Set
    End Property

    Friend Property DiNo() As String
        Get
            ' With no numeric DI stored, the getter returns the session user's DI by assigning to
            ' the property name. _DiNo itself is left unchanged.
            If Not IsNumeric(_DiNo) Then
                DiNo = TELTANORClass.UserDiNo
            Else
                Return _DiNo
            End If
        End Get
        Set(ByVal Value As String)
            ' A blank value stores "", which later reads fall back on. Any other value is
            ' formatted to two characters. The vendor in the box is then reloaded under the new
            ' DI.
            If Trim(Value) = "" Then
                _DiNo = ""
            Else
                _DiNo = CoreRoutines.GetFixedLengthString(Trim(Value), 2, "0"c, False)
            End If
            Try
                UpdateVendorInformation(qtbVendorNumber.Text)
            Catch ex As Exception

            End Try
        End Set
    End Property

    Friend ReadOnly Property CurrVendorRecord() As VendorRecord
        Get
            Return _CurrVendorRecord
        End Get
    End Property

    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom")> _
    Public Property Editable() As Boolean
        Get
            Return _Editable
        End Get
        Set(ByVal value As Boolean)
            _Editable = value
            qbtnVendorLookup.Enabled = value
            qtbVendorNumber.Editable = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom")> _
    Public Property VendorLookupVisible() As Boolean
        Get
            Return _VendorLookupVisible
        End Get
        Set(ByVal value As Boolean)
            _VendorLookupVisible = value
            qbtnVendorLookup.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Reads back "" for a non-numeric entry and the six-character form otherwise, whether or not a
    ''' lookup has succeeded.
    ''' </summary>
    Friend Property VendorNumber() As String
        Get
            If Not IsNumeric(qtbVendorNumber.Text) Then
                Return ""
            Else
                Return CoreRoutines.GetFixedLengthString(qtbVendorNumber.Text.Trim, 6, "0"c, False)
            End If
        End Get
        Set(ByVal value As String)
            ' Setting a number loads it straight away. If nothing is found, ValidVendor records
            ' NotOnFile, because the box now holds a number. For a valid vendor an empty message
            ' clears the host's status text.
            If Not IsNumeric(value) Then
                ClearForm(True)
            Else
                qtbVendorNumber.Text = CoreRoutines.GetFixedLengthString(value.Trim, 6, "0"c, False)

                UpdateVendorInformation(qtbVendorNumber.Text)

                If Me.CurrVendorRecord Is Nothing Then
                    RaiseEvent _Message("Vendor " & qtbVendorNumber.Text & " not on file")
                    qlVendorName.Text = "Vendor not on file"
                    _VendorValid = Me.ValidVendor()
                Else
                    If _VendorValid Then
                        RaiseEvent _Message("")
                    End If
                End If
            End If
        End Set
    End Property

    Friend ReadOnly Property IsVendorValid() As Boolean
        Get
            Return _VendorValid
        End Get
    End Property

    Friend ReadOnly Property InValidReason() As InvalidReasons
        Get
            Return _InValidReason
        End Get
    End Property

    ''' <summary>
    ''' VendorIsValid and any unlisted value map to "".
    ''' </summary>
    Friend ReadOnly Property InvalidReasonText(ByVal InvalidReason As InvalidReasons) As String
        Get
            Select Case InvalidReason
                Case InvalidReasons.NoEntry
                    Return "Vendor number not entered"
                Case InvalidReasons.NoSearch
                    Return "Search has not been done"
                Case InvalidReasons.NotOnFile
                    Return "Vendor not on file"
                Case InvalidReasons.Inactive
                    Return "Vendor is not active"
                Case InvalidReasons.VendorIsValid
                    Return ""
                Case Else
            End Select
            Return ""
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Puts the small binoculars icon on the button. An empty box is never numeric, so the clear
    ''' here always clears the number too.
    ''' </summary>
    Private Sub ucVendorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        qbtnVendorLookup.Text = ""
        qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap

        If CurrVendorRecord Is Nothing AndAlso qtbVendorNumber.Text.Trim = "" Then
            ClearForm(Not IsNumeric(qtbVendorNumber.Text))
        End If

    End Sub


    ''' <summary>
    ''' Animation frame for tmrBusy, either 0 or 1.
    ''' </summary>
    Dim n As Integer
    ''' <summary>
    ''' Swaps between the 16- and 24-pixel icons on each tick. Any unexpected frame value resets to
    ''' the small icon and frame 0.
    ''' </summary>
    Private Sub tmrBusy_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tmrBusy.Tick

        Select Case n
            Case 0
                qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
                n += 1
            Case 1
                qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap
                n = 0
            Case Else
                qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
                n = 0
        End Select

    End Sub


    Private Sub ucVendorDisplayLite_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.ParentChanged

        ' With _UseTimer False, every later EnableTimer call returns without touching the timer.
        _UseTimer = False
        Try
            If Me.tmrBusy Is Nothing Then Exit Sub
            EnableTimer(False)
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Does nothing unless _UseTimer is set. Each call also restores the small icon, so stopping
    ''' the timer never leaves the large frame showing.
    ''' </summary>
    Private Sub EnableTimer(ByVal TurnOn As Boolean)

        If Not _UseTimer Then Exit Sub
        tmrBusy.Enabled = TurnOn
        qbtnVendorLookup.Image = TELTANORGlobal.GetTELTANORIcon("icoBINOCULR16").ToBitmap
    End Sub


End Class
