' Handles this form's menu and toolbar commands and its IDataForm members; each handler serves
' both a menu item and its toolbar button. Search, save and delete all go through SaveData and
' RetrieveData. The form's flags (_IsDirty, _Mode, _CloseAfterSave, _IsDeleting, _SkipValidation,
' _FormClosing) tell those shared routines which command is running. The reset commands copy
' vendor master fields from CurrVendorRecord into the contractor fields, and each does nothing
' when no vendor record is loaded.
Imports TELTANORSystem.GUI.Controls
Partial Public Class frmEDD542ED
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Disable Warning TELTANOR004 ' Control should be a TELTANOR Control

#Enable Warning TELTANOR004 ' Control should be a TELTANOR Control

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The flag is set before the base class handles WM_CLOSE, so it is already true while the
        ' close processing runs.
        If m.Msg = WM_CLOSE Then _SkipValidation = True
        MyBase.WndProc(m)
    End Sub


    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        Me.IsDirty = False
    End Sub

    Public Sub ClearForm() Implements IDataForm.ClearForm
        Me.qdpReportedDate.ClearDate()
        Me.qtbFirstName.Clear()
        Me.qtbMI.Clear()
        Me.qtbLastName.Clear()
        Me.qmtbSSN.Clear()
        Me.qtbAddress1.Clear()
        Me.qtbAddress2.Clear()
        Me.qtbAddress3.Clear()
        Me.qtbCity.Clear()
        Me.qtbState.Clear()
        Me.qmtbZip.Clear()
        Me.qdpStartDate.ClearDate()
        Me.qdpEndDate.ClearDate()
        Me.qmbAmount.Clear()
        Me.qchkOngoing.Checked = False
        Me.qchkEDD542Flag.Checked = False
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        ' The flag is set before Close so that code running during the close can tell the form is
        ' shutting down.
        _FormClosing = True
        Me.Close()
    End Sub

    Public Sub CloseForm(caller As Object) Implements IDataForm.CloseForm
        ' The caller is ignored; both overloads close the form the same way.
        CloseForm()
    End Sub

    Public ReadOnly Property CurrDataObject As Object
        Get
            Return _CurrDataObject
        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
    End Function

#Region "Toolbar and menu handlers"

    ''' <summary>
    ''' Reads the selected vendor's EDD 542 record (15.02.01). A district and a valid vendor are required; unsaved
    ''' changes are confirmed first.
    ''' </summary>
    Private Sub tsmSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSearch.Click, tsbSearch.Click
        ' The district comes from the selected item's tag, not its text. A non-numeric tag or "00"
        ' stops here with a status message, and nothing is read.
        Dim di_no As String = GetSelectedTELTANORListItemTag(Me.qcbDiNo).ToString()
        If (Not IsNumeric(di_no) OrElse di_no = "00") Then
            Me.DisplayStatus("District number is required")
            Return
        End If
        If Not VendorValid Then
            DisplayReason()
            Return
        End If
        ' If the form is dirty and the user declines, the unsaved edits stay. Otherwise the flag
        ' is cleared before reading, so the reread data is not treated as unsaved.
        If _IsDirty AndAlso Not ConfirmRefreshData(_Mode) Then Return
        ClearDirtyFlag()
        RetrieveData()
    End Sub

    ''' <summary>Saves the record and reads it again, so the new audit stamp and mode show.</summary>
    Private Sub tsmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSave.Click, tsbSave.Click
        If SaveData() Then
            RetrieveData()
            DisplayStatus("Save succeeded")
        End If
    End Sub

    ''' <summary>Saves and closes; SaveData shows the success message, and a failed save keeps the form open.</summary>
    Private Sub tsmSaveAndReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveAndReturn.Click, tsbSaveAndReturn.Click
        ' The flag is set before SaveData runs, so SaveData can see that a close follows. It is
        ' reset after a successful save and before closing.
        _CloseAfterSave = True
        If SaveData() Then
            _CloseAfterSave = False
            CloseForm()
        End If
    End Sub

    ''' <summary>Deletes the vendor's EDD 542 record (the update with the delete flag) and reads it again.</summary>
    Private Sub tsmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDelete.Click, tsbDelete.Click
        ' When delete is not allowed, the click does nothing and gives no message.
        If Not _CanDelete Then Return
        ' SaveData runs with this flag set for the whole delete. The Finally block clears it even
        ' if SaveData throws, so a later Save is not treated as a delete.
        _IsDeleting = True
        Try
            If SaveData() Then
                RetrieveData()
                DisplayStatus("Delete succeeded")
            End If
        Finally
            _IsDeleting = False
        End Try
    End Sub

    Private Sub tsmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExit.Click, tsbExit.Click
        CloseForm()
    End Sub

    Private Sub tsmClearForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearForm.Click, tsbClearForm.Click
        ' With no mode, nothing is loaded, so clearing is skipped.
        If _Mode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE._MODE_NONE Then Return
        ClearForm()
    End Sub

    Private Sub tsmPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        PrintForm(Me)
    End Sub

    ''' <summary>Sends the form's fields, a few to a line, to InstaPrint.</summary>
    Private Sub tsmInstaprint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmInstaprint.Click, tsbInstaprint.Click
        Try
            ' A missing or blank save location falls back to an InstaPrintData folder under the
            ' application's startup folder.
            If (inpMain.FileSaveLocation Is Nothing) OrElse (inpMain.FileSaveLocation.Trim = "") Then
                inpMain.FileSaveLocation = Application.StartupPath + "\InstaPrintData\"
            End If
            inpMain.ClearText()
            inpMain.AddLine(_MyDescription, 0)
            inpMain.AddLine("District " & GetSelectedTELTANORListItemTag(qcbDiNo).ToString & "  Vendor " & UcVendorDisplayLite1.VendorNumber, 0)
            ' Trim removes only the outer spaces left by empty parts. First name "", MI "" and
            ' last "LEE" gives "LEE", but an empty MI between two names leaves a double space.
            inpMain.AddLine("Name: " & Trim(qtbFirstName.Text & " " & qtbMI.Text & " " & qtbLastName.Text) & "  SSN: " & qmtbSSN.Text, 0)
            inpMain.AddLine("Address: " & Trim(qtbAddress1.Text & " " & qtbAddress2.Text & " " & qtbAddress3.Text) & ", " & qtbCity.Text & " " & qtbState.Text & " " & qmtbZip.Text, 0)
            ' The dates are formatted from DateOnScreen, so the line shows what is on screen, not
            ' a saved value.
            inpMain.AddLine("Contract: " & FormatTELTANORDateString(qdpStartDate.DateOnScreen) & " - " & FormatTELTANORDateString(qdpEndDate.DateOnScreen) &
                            "  Amount " & qmbAmount.FormattedValue & "  Ongoing " & If(qchkOngoing.Checked, "Y", "N"), 0)
            inpMain.ShowInstaPrint(False)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsmResetVendorName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmResetVendorName.Click, tsbResetVendorName.Click
        ResetVendorName()
    End Sub

    Private Sub tsmResetVendorAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmResetVendorAddress.Click, tsbResetVendorAddress.Click
        ResetVendorAddress()
    End Sub

    Private Sub tsmResetVendorSSn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmResetVendorSSn.Click, tsbResetVendorSSN.Click
        ResetVendorSSN()
    End Sub

    Private Sub tsmResetVendorAll3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmResetVendorAll3.Click, tsbResetVendorAll3.Click
        ' Each reset checks CurrVendorRecord on its own, so with no vendor none of the three
        ' changes anything.
        ResetVendorName()
        ResetVendorAddress()
        ResetVendorSSN()
    End Sub

    ''' <summary>
    ''' The contractor's name from the vendor master: its 1099 name when it has one, else its name. "LAST, FIRST M"
    ''' is split into its parts; a name without a comma goes whole into the last name.
    ''' </summary>
    Private Sub ResetVendorName()
        If CurrVendorRecord Is Nothing Then Return
        ' CurrVendorRecord is read through .Value once it is known to be present. A blank 1099
        ' name falls back to the plain name.
        Dim vName As String = Trim(CurrVendorRecord.Value.Ve1099Name)
        If vName = "" Then vName = Trim(CurrVendorRecord.Value.Name)
        Dim comma As Integer = vName.IndexOf(","c)
        ' With no comma, for example "ACME SUPPLY", the whole name goes into the last name and the
        ' first name and MI are emptied.
        If comma < 0 Then
            qtbLastName.Text = vName
            qtbFirstName.Clear()
            qtbMI.Clear()
        Else
            qtbLastName.Text = Trim(vName.Substring(0, comma))
            ' For "SMITH, JOHN QUINCY" the last name is "SMITH", the rest is ["JOHN", "QUINCY"],
            ' the first name is "JOHN" and the MI is "Q". Words after the second are dropped.
            ' "SMITH," leaves the first name and MI empty.
            Dim rest() As String = Trim(vName.Substring(comma + 1)).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            qtbFirstName.Text = If(rest.Length > 0, rest(0), "")
            qtbMI.Text = If(rest.Length > 1, Mid(rest(1), 1, 1), "")
        End If
    End Sub

    ''' <summary>The address lines, city, state and zip of the vendor master.</summary>
    Private Sub ResetVendorAddress()
        If CurrVendorRecord Is Nothing Then Return
        ' Each field is trimmed before it is copied, so padding from the vendor master does not
        ' reach the text boxes.
        With CurrVendorRecord.Value
            qtbAddress1.Text = Trim(.Addr1)
            qtbAddress2.Text = Trim(.Addr2)
            qtbAddress3.Text = Trim(.Addr3)
            qtbCity.Text = Trim(.City)
            qtbState.Text = Trim(.State)
            qmtbZip.Text = Trim(.Zip)
        End With
    End Sub

    ''' <summary>The SSN (taxpayer id) of the vendor master, digits only.</summary>
    Private Sub ResetVendorSSN()
        If CurrVendorRecord Is Nothing Then Return
        ' Dashes and spaces are stripped after trimming. For example, "123-45 6789" becomes
        ' "123456789".
        qmtbSSN.Text = Replace(Replace(Trim(CurrVendorRecord.Value.IdNo), "-", ""), " ", "")
    End Sub

#End Region

End Class
