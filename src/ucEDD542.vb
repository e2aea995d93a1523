' A user control for choosing a district, and for the "ED" transaction type also a vendor number,
' before it opens the matching EDD 542 maintenance form. The TnxType setter and the Load handler
' set up the district dropdown from per-type user security flags, falling back to the user's own
' district. UpdateInfo and GetDiNo copy the selected item's tag into a separate district field for
' each type. A vendor number is padded to six characters and looked up on the server, which sets
' _VendorValid; any edit clears it again. ShowDataForm checks these values, reuses or recreates
' the form and passes them on, while a timer starts the main form's search once tree selection
' work is done.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Public Class ucEDD542

#Region "Public Members"


    ''' <summary>
    ''' Clearing the vendor name label means no designer placeholder text shows before a lookup has
    ''' run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        qlVendorName.Text = ""
    End Sub

    ''' <summary>
    ''' True only after GetVendorInfo finds the vendor on the server; any edit to the vendor box
    ''' sets it back to False through TextChanged.
    ''' </summary>
    Friend ReadOnly Property VendorValid() As Boolean
        Get
            Return _VendorValid
        End Get
    End Property

    ''' <summary>
    ''' The TnxType setter copies this text into qlDescription, so it must read _TnxType only after
    ''' the field has been assigned.
    ''' </summary>
    Friend ReadOnly Property Description() As String
        Get
            Select Case _TnxType
                Case "CF"
                    Return "EDD 542 - District Maintenance (CF)"
                Case "ED"
                    Return "EDD 542 - Independent Contractor Maintenance (ED)"
                Case Else
                    Return "EDD 542 Maintenance (??)"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "CF" has nothing to clear because that type hides the vendor inputs. Clearing the vendor box
    ''' also raises TextChanged, which resets _VendorValid.
    ''' </summary>
    Friend Sub ClearSelection()
        Select Case _TnxType
            Case "CF"
            Case "ED"
                qtbVendorNumber.Clear()
                qlVendorName.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' The field is stored before Description is read and before the dropdown is configured,
    ''' because both depend on the new type.
    ''' </summary>
    Friend Property TnxType() As String
        Get
            Return _TnxType
        End Get
        Set(ByVal Value As String)
            _TnxType = Value
            qlDescription.Text = Description
            Select Case Value
                Case "CF"
                    qtbVendorNumber.Visible = False
                    qlVendorName.Visible = False
                    qlVendorNumber.Visible = False
                    ' If the user may change district, a district already chosen for this type is
                    ' kept when numeric; otherwise it becomes the user's own district. Without
                    ' that permission the dropdown is locked to the user's district.
                    If _EDD542CFUserSec.CanChangeDistrict Then
                        qcbDiNo.Editable = True
                        qcbDiNo.Enabled = True
                        If IsNumeric(_CFDiNo) = False Then
                            _CFDiNo = TELTANORClass.UserDiNo
                        End If
                    Else
                        qcbDiNo.Editable = False
                        qcbDiNo.Enabled = False
                        _CFDiNo = TELTANORClass.UserDiNo
                    End If
                    SelectItemByTag(qcbDiNo, _CFDiNo)
                    ' A CF user who cannot change district has nothing left to choose, so the
                    ' timer runs the search automatically when the preference allows it.
                    If _EDD542CFUserSec.CanChangeDistrict = False And _PrefAutoLoadEDD542CFIfUserCannotChangeDistrict Then
                        tmrShowForm.Enabled = True
                    End If
                Case "ED"
                    qtbVendorNumber.Visible = True
                    qlVendorName.Visible = True
                    qlVendorNumber.Visible = True
                    If _EDD542EDUserSec.CanChangeDistrict Then
                        qcbDiNo.Editable = True
                        qcbDiNo.Enabled = True
                        If IsNumeric(_EDDiNo) = False Then
                            _EDDiNo = TELTANORClass.UserDiNo
                        End If
                    Else
                        qcbDiNo.Editable = False
                        qcbDiNo.Enabled = False
                        _EDDiNo = TELTANORClass.UserDiNo
                    End If
                    SelectItemByTag(qcbDiNo, _EDDiNo)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Each type keeps its own stored district, so switching types does not lose the other's
    ''' choice. A tag of "00" or a non-numeric tag, such as an all-blank one, returns "". So does
    ''' any exception, such as one from a missing selection. For example, tag "07" returns "07".
    ''' </summary>
    Friend Function GetDiNo() As String
        Try
            Select Case _TnxType
                Case "CF"
                    Me._CFDiNo = qcbDiNo.GetSelectedTELTANORListItemTag.ToString
                    If IsNumeric(_CFDiNo) = False OrElse _CFDiNo = "00" Then
                        Return ""
                    Else
                        Return _CFDiNo
                    End If
                Case "ED"
                    Me._EDDiNo = qcbDiNo.GetSelectedTELTANORListItemTag.ToString
                    If IsNumeric(_EDDiNo) = False OrElse _EDDiNo = "00" Then
                        Return ""
                    Else
                        Return _EDDiNo
                    End If

            End Select
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The status line is cleared first so an old message does not remain after a successful open.
    ''' </summary>
    Friend Sub ShowDataForm()
        EntryPoint._mainForm.DisplayStatus("", "", False, False)

        Dim dino As String = GetDiNo()
        If Trim(dino) = "" Then
            EntryPoint._mainForm.DisplayStatus("District Number is required", "", False, False)
            Exit Sub
        End If
        Select Case _TnxType
            Case "CF"
                ' An open form is reused; a form the user has closed is disposed, so a new one is
                ' built.
                If _CFForm Is Nothing OrElse _CFForm.IsDisposed = True Then
                    _CFForm = New frmEDD542CF
                End If
                Application.DoEvents()
                _CFForm.Show()
                _CFForm.SetDiNo(dino)
            Case "ED"
                If _EDForm Is Nothing OrElse _EDForm.IsDisposed Then
                    _EDForm = New frmEDD542ED
                End If
                Dim vennum As String = ""
                With qtbVendorNumber
                    ' FormatVendorNumber returns "" for non-numeric input, so an invalid entry
                    ' empties the box and the form opens without a vendor. Assigning .Text raises
                    ' TextChanged only when the text actually changes. When it does, _VendorValid
                    ' is reset, and the check below then repeats the lookup.
                    vennum = FormatVendorNumber(.Text)
                    If IsNumeric(vennum) = False Then
                        _VendorValid = False
                        qlVendorName.Text = ""
                        vennum = ""
                        .Clear()
                    Else
                        .Text = vennum
                        If _VendorValid = False Then
                            qlVendorName.Text = ""
                            GetVendorInfo()
                        End If
                    End If
                End With
                _EDForm.Show()
                _EDForm.SetDiNo(dino)
                ' The district is always passed, but the vendor number only when it survived
                ' formatting.
                If IsNumeric(vennum) Then
                    _EDForm.SetVendorNumber(vennum)
                End If
        End Select

    End Sub

#End Region

#Region "Private Members"

    ''' <summary>
    ''' "CF" or "ED"; every Select Case in the control ignores any other value.
    ''' </summary>
    Private _TnxType As String
    Private _CFForm As frmEDD542CF
    Private _EDForm As frmEDD542ED
    Private _EDDiNo As String
    ''' <summary>
    ''' The last district tag selected or defaulted for each type, kept as the raw tag string.
    ''' </summary>
    Private _CFDiNo As String
    Private _VendorValid As Boolean

    ''' <summary>
    ''' Enter does the lookup at once, and only a vendor found on file starts the timer that runs
    ''' the search.
    ''' </summary>
    Private Sub qtbVendorNumber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qtbVendorNumber.KeyUp
        If e.KeyCode = Keys.Enter Then
            GetVendorInfo()
            If _VendorValid Then
                tmrShowForm.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any edit makes the earlier lookup stale, so the name and the valid flag are dropped until
    ''' the next lookup.
    ''' </summary>
    Private Sub qtbVendorNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbVendorNumber.TextChanged
        qlVendorName.Text = ""
        _VendorValid = False
    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so focus can leave the box even when the vendor is not on file.
    ''' </summary>
    Private Sub qtbVendorNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbVendorNumber.Validating
        GetVendorInfo()
    End Sub

    Private Sub qcbDiNo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.DropDownClosed
        UpdateInfo()
    End Sub

    Private _qcbDiNo_KeyDown As Boolean
    Private Sub qcbDiNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyDown
        _qcbDiNo_KeyDown = True
    End Sub

    ''' <summary>
    ''' Up, Down and Enter with no modifier keys commit the district only while the dropdown is
    ''' editable. Mouse choices arrive through SelectionChangeCommitted and DropDownClosed instead.
    ''' </summary>
    Private Sub qcbDiNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qcbDiNo.KeyUp
        _qcbDiNo_KeyDown = False
        If qcbDiNo.Editable = True Then
            If e.Alt = False AndAlso e.Control = False AndAlso e.Shift = False Then
                If e.KeyCode = Keys.Up OrElse
                    e.KeyCode = Keys.Down OrElse
                    e.KeyCode = Keys.Enter Then
                    UpdateInfo()
                End If
            End If
        End If
    End Sub

    Private Sub qcbDiNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles qcbDiNo.SelectionChangeCommitted
        UpdateInfo()
    End Sub
    Private Sub qcbDiNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qcbDiNo.Validating
        UpdateInfo()
    End Sub

    ''' <summary>
    ''' Fills the dropdown, then applies the same permission rule and selection as the TnxType
    ''' setter, so the selection is set again once the items exist.
    ''' </summary>
    Private Sub ucEDD542_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Select Case _TnxType
                Case "CF"
                    LoadDistrictDropdownPERPAY(qcbDiNo,
                                           False,
                                           False,
                                           "  ",
                                           True,
                                           Not _EDD542CFUserSec.CanChangeDistrict)
                    qcbDiNo.Editable = _EDD542CFUserSec.CanChangeDistrict
                    qcbDiNo.Enabled = _EDD542CFUserSec.CanChangeDistrict
                    If _EDD542CFUserSec.CanChangeDistrict Then
                        If IsNumeric(_CFDiNo) = True Then
                        Else
                            _CFDiNo = TELTANORClass.UserDiNo
                        End If
                    Else
                        _CFDiNo = TELTANORClass.UserDiNo
                    End If
                    SelectItemByTag(qcbDiNo, _CFDiNo)
                Case "ED"
                    LoadDistrictDropdownPERPAY(qcbDiNo,
                                           False,
                                           False,
                                           "  ",
                                           True,
                                           Not _EDD542EDUserSec.CanChangeDistrict)
                    qcbDiNo.Editable = _EDD542EDUserSec.CanChangeDistrict
                    qcbDiNo.Enabled = _EDD542EDUserSec.CanChangeDistrict
                    If _EDD542EDUserSec.CanChangeDistrict Then
                        If IsNumeric(_EDDiNo) = True Then
                        Else
                            _EDDiNo = TELTANORClass.UserDiNo
                        End If
                    Else
                        _EDDiNo = TELTANORClass.UserDiNo
                    End If
                    SelectItemByTag(qcbDiNo, _EDDiNo)
            End Select
        Catch ex As Exception

        End Try
        ' Runs even if loading failed, because the exception above is swallowed.
        SetDroppedWidth(qcbDiNo, True)
    End Sub

    ''' <summary>
    ''' For "ED" a change of district repeats the vendor lookup, since the server query takes both
    ''' the district and the vendor number.
    ''' </summary>
    Private Sub UpdateInfo()
        Try
            Select Case _TnxType
                Case "CF"
                    Me._CFDiNo = qcbDiNo.GetSelectedTELTANORListItemTag.ToString
                Case "ED"
                    Me._EDDiNo = qcbDiNo.GetSelectedTELTANORListItemTag.ToString
                    GetVendorInfo()
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GetVendorInfo()
        Try
            ' The flag, status and label are reset first, so every early exit leaves the vendor
            ' unverified.
            _VendorValid = False
            EntryPoint._mainForm.DisplayStatus("", "", False, False)
            qlVendorName.Text = ""
            With qtbVendorNumber
                Dim vennum As String = Trim(.Text)
                If vennum = "" Then
                    .Clear()
                    Exit Sub
                End If
                Dim DiNo As String = GetDiNo()
                ' OrElse keeps CInt from running on non-numeric text. This test also rejects zero
                ' values such as "0" or "000", which GetDiNo lets through.
                If IsNumeric(DiNo) = False OrElse CInt(DiNo) = 0 Then
                    Exit Sub
                End If
                ' The text is rewritten before _VendorValid can become True. Its TextChanged
                ' handler resets the flag, so setting the text after a successful lookup would
                ' cancel it.
                vennum = CoreRoutines.GetFixedLengthString(vennum, 6, "0"c, False)
                .Text = vennum
                .SelectAll()
                Dim vendor As GlobalServerCalls.VendorRecord = GlobalServerCalls.GetVendorRecord(EntryPoint._MySocketProxy, New GlobalServerCalls.GetVendorRecordParms(DiNo, vennum))
                ' A record not found comes back as Nothing, and the message appears both in the
                ' status bar and in the name label.
                If vendor Is Nothing Then
                    EntryPoint._mainForm.DisplayStatus("Vendor not on file", "", False, False)
                    qlVendorName.Text = "Vendor not on file"
                Else
                    _VendorValid = True
                    qlVendorName.Text = vendor.Value.Name
                    EntryPoint._mainForm.DisplayStatus("", "", False, False)
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Polls on each tick until the main form finishes its tree after-select work, then turns
    ''' itself off so the search runs only once.
    ''' </summary>
    Private Sub tmrShowForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowForm.Tick
        If EntryPoint._mainForm._DoingTreeAfterSelect = False Then
            tmrShowForm.Enabled = False
            EntryPoint._mainForm.cmdSearch(frmMain._selectNode, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for non-numeric input or on any error; callers treat "" as no vendor.
    ''' </summary>
    Private Function FormatVendorNumber(ByVal vennum As String) As String
        Dim vennumformatted As String = ""
        Try
            If IsNumeric(vennum) Then
                vennumformatted = CoreRoutines.GetFixedLengthString(Trim(vennum), 6, "0"c, False)
            End If
        Catch ex As Exception

        End Try
        Return vennumformatted
    End Function

    ''' <summary>
    ''' The text-box key handlers are added when the control gets a parent and removed when it is
    ''' detached, which keeps the adds and removals paired.
    ''' </summary>
    Private Sub ucEDD542_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        Try
            If Me.Parent Is Nothing Then
                RemoveHandlersForTELTANORTextBoxKeyup(Me)
            Else
                AddHandlersForTELTANORTextBoxKeyup(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
