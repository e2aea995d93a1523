''' <summary>
''' Shows a vendor's main remit address and its additional addresses in a grid, preselects the
''' current one, and raises AddressSelected with the chosen address number before closing. The
''' constructor sets the vendor number on the display control, which supplies the vendor record and
''' the address dictionary read by LoadVendorAddresses. The caption is built only after the grid is
''' filled, so its count includes every loaded row. The toolbar button, double-click and Ctrl+Enter
''' all end in tsmReturn's handler. Column widths and form location are restored on load and saved
''' on closing.
''' </summary>
Public Class frmVendorAddresses
    ''' <summary>
    ''' Values are the grid column indexes passed to SetCellValue and GetCellValue, so they must
    ''' follow the grid's column order.
    ''' </summary>
    Private Enum cols
        AddressNumber = 0
        Name = 1
        Address = 2
        Comment = 3
        TypeCode = 4
    End Enum
    Public Event AddressSelected(ByVal address As String)

    Public Sub New(ByVal VendorNumber As String, ByVal currentAddressNo As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        With UcVendorDisplay1
            .VendorNumber = VendorNumber
            LoadVendorAddresses(currentAddressNo)
            ' With three rows loaded the caption ends "(3 Addresses)"; with only the main row it
            ' ends "(1 Address)".
            Me.qlVendorID.Text = .CurrVendorRecord.Value.No & " - " & .CurrVendorRecord.Value.Name.Trim() & " (" & qgAddresses.RowCount.ToString() & " " & IIf(qgAddresses.RowCount = 1, "Address", "Addresses").ToString() & ")"
        End With

    End Sub

    Private Sub frmVendorAddresses_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            Try
                SaveColumnWidthsLocSize(Me, qgAddresses, VendorAddressFormColumnWidths, VendorAddressFormLocSize, Nothing, Nothing)
            Catch ex As Exception
            End Try
        Else
            ' Outside the Normal window state a local empty string is passed instead of
            ' VendorAddressFormLocSize, so that setting is not handed to the save call.
            Try
                Dim Loc As String = ""
                SaveColumnWidthsLocSize(Me, qgAddresses, VendorAddressFormColumnWidths, Loc, Nothing, Nothing)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub frmVendorAddresses_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetupIcons()
        SetupColumnsLocSize(Me, qgAddresses, VendorAddressFormColumnWidths, VendorAddressFormLocSize, Nothing, Nothing)
    End Sub

    Private Sub SetupIcons()
        SetupMenuAndButton(tsmExit, tsbExit, "icoKILLAPP24", "", Nothing)
        SetupMenuAndButton(tsmGridOutput, tsbOutputGrid, "icoGRIDOUTPUT24", "", Nothing)
        SetupMenuAndButton(tsmPrintScreen, tsbPrintScreen, "icoPRINTSCREEN24", "", Nothing)
        SetupMenuAndButton(tsmReturn, tsbReturn, "icoRETURN_SELECTED_24", "", Nothing)
    End Sub

    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click, tsbExit.Click
        Me.Close()
    End Sub

    Private Sub tsmOutputGrid_Click(sender As Object, e As EventArgs) Handles tsmGridOutput.Click, tsbOutputGrid.Click
        qgAddresses.OutputGrid()
    End Sub

    Private Sub tsmPrintScreen_Click(sender As Object, e As EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        PrintForm(Me)
    End Sub

    Private Sub tsmReturn_Click(sender As Object, e As EventArgs) Handles tsmReturn.Click, tsbReturn.Click
        ' Returns the AddressNumber cell of the current row, for example "00" when the main
        ' address row is selected.
        RaiseEvent AddressSelected((qgAddresses.GetCellValue(cols.AddressNumber, qgAddresses.RowIndex)).ToString())
        Me.Close()
    End Sub

    Private Sub LoadVendorAddresses(ByVal currentAddressNo As String)
        Dim addr As GlobalServerCalls.VendorAddtlAddressRecord
        Dim CurrentRow As Integer, gridRow As Integer
        Dim addressStr As String
        ' A blank current number means the main address, which is always grid row 0.
        If Trim(currentAddressNo) = "" Then
            currentAddressNo = "00"
            gridRow = 0
        End If
        Try
            With UcVendorDisplay1
                qgAddresses.Rows.Clear()
                ' The main address row is always added first with number "00"; its name is Rname
                ' when that is non-blank, otherwise Name.
                qgAddresses.AddRow()
                CurrentRow = qgAddresses.RowCount - 1
                qgAddresses.SetCellValue(cols.AddressNumber, CurrentRow, "00")
                If .CurrVendorRecord.Value.Rname.Trim() <> "" Then
                    qgAddresses.SetCellValue(cols.Name, CurrentRow, .CurrVendorRecord.Value.Rname.Trim())
                Else
                    qgAddresses.SetCellValue(cols.Name, CurrentRow, .CurrVendorRecord.Value.Name.Trim())
                End If
                addressStr = ResolvedRemitNameAndAddress(.CurrVendorRecord.Value, .CurrVendorAddtlAddresses, "00", False, False)
                qgAddresses.SetCellValue(cols.Address, CurrentRow, addressStr)
                qgAddresses.SetCellValue(cols.Comment, CurrentRow, .CurrVendorRecord.Value.Comment)

                ' Key "00" is skipped because the main row already covers it, and entries that are
                ' Nothing or have no VendorNumber add no row.
                For Each key As String In .CurrVendorAddtlAddresses.Keys

                    If key IsNot Nothing AndAlso key <> "00" Then

                        addr = .CurrVendorAddtlAddresses.Item(key)

                        If addr IsNot Nothing AndAlso addr.VendorNumber IsNot Nothing Then
                            qgAddresses.AddRow()
                            CurrentRow = qgAddresses.RowCount - 1
                            ' Remembers which row matches the caller's current address, e.g. "02"
                            ' found on the third row gives gridRow 2; with no match gridRow stays
                            ' 0.
                            If currentAddressNo = addr.VendorAddressNumber Then
                                gridRow = CurrentRow
                            End If

                            addressStr = ResolvedRemitNameAndAddress(.CurrVendorRecord.Value, .CurrVendorAddtlAddresses, addr.VendorAddressNumber, False, False)

                            qgAddresses.SetCellValue(cols.AddressNumber, CurrentRow, addr.VendorAddressNumber)
                            qgAddresses.SetCellValue(cols.Name, CurrentRow, addr.VendorName)
                            qgAddresses.SetCellValue(cols.Address, CurrentRow, addressStr)
                            qgAddresses.SetCellValue(cols.Comment, CurrentRow, Trim(addr.Comment))
                            qgAddresses.SetCellValue(cols.TypeCode, CurrentRow, Trim(addr.Type))

                        End If

                    End If

                Next

                ' Moves the selection to the matched row so a plain Return hands back the current
                ' address unchanged.
                qgAddresses.GoToRow(gridRow)

            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub qgAddresses_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles qgAddresses.CellMouseDoubleClick
        ' Double-click reuses the return button's handler, so selection and closing happen in one
        ' place.
        Me.tsmReturn.PerformClick()
    End Sub

    Private Sub qgAddresses_KeyUp(sender As Object, e As KeyEventArgs) Handles qgAddresses.KeyUp
        ' Only Ctrl+Enter returns a selection; Enter without Ctrl is not handled here.
        If e.Control AndAlso e.KeyCode = Keys.Enter Then
            Me.tsmReturn.PerformClick()
        End If
    End Sub

    Private Sub qgAddresses_Enter(sender As Object, e As EventArgs) Handles qgAddresses.Enter
        TELTANORGridEnter(sender, e)
    End Sub

    Private Sub qgAddresses_Leave(sender As Object, e As EventArgs) Handles qgAddresses.Leave
        TELTANORGridLeave(sender, e)
    End Sub

End Class
