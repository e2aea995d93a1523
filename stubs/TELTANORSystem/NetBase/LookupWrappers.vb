' Stand-in for outside code that can't be had: the framework's account and vendor lookups. Each shows a plain
' modeless form listing the server's accounts or vendors; the caller polls AccountReturned / VendorReturned.
Imports TELTANORSystem.Databases.GLDSYS

Namespace TELTANORSystem.TELTANORNetBase

    ''' <summary>A plain list with a filter box; a double-click, Enter or OK hands the chosen row to <see cref="Picked"/>.</summary>
    Friend Class LookupForm
        Inherits Form

        Private ReadOnly _table As DataTable
        Private ReadOnly _filter As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        Private ReadOnly _ok As New Button With {.Text = "OK", .Dock = DockStyle.Right, .Width = 80}
        Private ReadOnly _cancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right, .Width = 80, .DialogResult = DialogResult.Cancel}

        ''' <summary>Raised with the chosen row.</summary>
        Public Event Picked(ByVal row As DataRow)

        Public Sub New(ByVal title As String, ByVal table As DataTable, ByVal start As String)
            _table = table
            Text = title
            Size = New Size(640, 420)
            StartPosition = FormStartPosition.CenterScreen
            Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
            buttons.Controls.AddRange(New Control() {_ok, _cancel})
            Controls.AddRange(New Control() {_grid, _filter, buttons})
            _grid.DataSource = _table.DefaultView
            AcceptButton = _ok
            CancelButton = _cancel
            AddHandler _filter.TextChanged, Sub(s, e) ApplyFilter()
            AddHandler _ok.Click, Sub(s, e) PickCurrent()
            AddHandler _grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then PickCurrent()
            AddHandler _cancel.Click, Sub(s, e) Close()
            If Not String.IsNullOrEmpty(start) Then SelectStart(start)
        End Sub

        ''' <summary>Keeps the rows with the filter text in any column.</summary>
        Private Sub ApplyFilter()
            Dim f As String = _filter.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
            _table.DefaultView.RowFilter = If(f.Trim.Length = 0, "",
                String.Join(" OR ", _table.Columns.Cast(Of DataColumn).Select(Function(c) "[" & c.ColumnName & "] LIKE '%" & f & "%'")))
        End Sub

        Private Sub SelectStart(ByVal start As String)
            Dim key As String = LookupData.Unformat(start)
            For Each r As DataGridViewRow In _grid.Rows
                If LookupData.Unformat(CStr(r.Cells(0).Value)) = key Then
                    r.Selected = True
                    _grid.CurrentCell = r.Cells(0)
                    Exit For
                End If
            Next
        End Sub

        Private Sub PickCurrent()
            If _grid.CurrentRow Is Nothing Then Exit Sub
            RaiseEvent Picked(CType(_grid.CurrentRow.DataBoundItem, DataRowView).Row)
            Close()
        End Sub

    End Class

    ''' <summary>The account lookup: InitLookup, ShowLookUp, then poll AccountReturned until an account comes back.</summary>
    Public NotInheritable Class GLLookupWrapper

        Private Shared _form As LookupForm
        Private Shared _account As String = ""

        Public Shared Property DontReturnAcct As Boolean
        Public Shared Property SessionID As String
        Public Shared Property UserDI As String
        Public Shared Property UserYR As String
        Public Shared Property UserSite As String
        Public Shared Property DATAName As String

        ''' <summary>0 when the lookup can be shown; 1 when one is already open.</summary>
        Public Shared Function InitLookup() As Integer
            If _form IsNot Nothing AndAlso Not _form.IsDisposed Then Return 1
            _account = ""
            Return 0
        End Function

        ''' <summary>Shows the accounts of UserDI/UserYR, positioned on <paramref name="startAccount"/> when given.</summary>
        Public Shared Sub ShowLookUp(ByVal startAccount As String)
            _account = ""
            Dim t As New DataTable("Accounts")
            t.Columns.Add("Account") : t.Columns.Add("Title") : t.Columns.Add("Status") : t.Columns.Add("Balance", GetType(Double))
            For Each a As ACCOUNT In LookupData.Accounts(UserDI, UserYR)
                t.Rows.Add(a.Acctclass.Trim, a.Title, a.Status, a.Balance)
            Next
            _form = New LookupForm("Account Lookup", t, startAccount)
            AddHandler _form.Picked, Sub(r) If Not DontReturnAcct Then _account = CStr(r("Account"))
            _form.Show()
        End Sub

        ''' <summary>The chosen account (unformatted), or "" while none has been chosen.</summary>
        Public Shared Function AccountReturned() As String
            Return _account
        End Function

        Public Shared Sub CloseLookup()
            Dim f As LookupForm = _form
            _form = Nothing
            If f Is Nothing OrElse f.IsDisposed Then Exit Sub
            If f.InvokeRequired Then f.BeginInvoke(New Action(AddressOf f.Close)) Else f.Close()
        End Sub

    End Class

    ''' <summary>The vendor lookup: InitLookup, ShowLookUp, then poll VendorReturned until a vendor comes back.</summary>
    Public NotInheritable Class VendorLookupWrapper

        ''' <summary>Signature of a handler told of the chosen vendor and address number.</summary>
        Public Delegate Sub ReturnVendorEventHandler(ByVal vendorNumber As String, ByVal addressNumber As String)

        ''' <summary>Raised when a vendor is chosen.</summary>
        Public Shared Event ReturnVendor As ReturnVendorEventHandler

        Private Shared _form As LookupForm
        Private Shared _vendor As String = ""
        Private Shared _address As String = "0"

        Public Shared Property SessionID As String
        Public Shared Property VendorServerPort As String
        Public Shared Property UserDI As String
        Public Shared Property UserYR As String
        Public Shared Property UserSite As String
        Public Shared Property DATAName As String
        Public Shared Property DontReturnVendor As Boolean
        Public Shared Property VendorMaint As Boolean
        Public Shared Property ReturnVendorAddress As Boolean

        ''' <summary>0 when the lookup can be shown; 1 when one is already open.</summary>
        Public Shared Function InitLookup() As Integer
            If _form IsNot Nothing AndAlso Not _form.IsDisposed Then Return 1
            _vendor = "" : _address = "0"
            Return 0
        End Function

        ''' <summary>Shows the vendors (one row per address) of UserDI, positioned on <paramref name="startVendor"/> when given.</summary>
        Public Shared Sub ShowLookUp(ByVal startVendor As String)
            _vendor = "" : _address = "0"
            Dim t As New DataTable("Vendors")
            For Each c As String In {"Vendor", "Address", "Name", "Street", "City", "State", "Hold"}
                t.Columns.Add(c)
            Next
            For Each v As LookupData.VendorAddress In LookupData.VendorAddresses(UserDI)
                t.Rows.Add(v.No, v.AddrNo, v.Name, v.Street, v.City, v.State, v.Hold)
            Next
            _form = New LookupForm("Vendor Lookup", t, startVendor)
            AddHandler _form.Picked, AddressOf Picked
            _form.Show()
        End Sub

        Private Shared Sub Picked(ByVal r As DataRow)
            If DontReturnVendor Then Exit Sub
            _address = If(ReturnVendorAddress AndAlso CStr(r("Address")).Trim <> "", CStr(r("Address")).Trim, "0")
            ' Returned as district and vendor number, of which the callers keep characters 3 to 8.
            _vendor = Right("00" & Trim(UserDI), 2) & CStr(r("Vendor")).Trim
            RaiseEvent ReturnVendor(_vendor, _address)
        End Sub

        ''' <summary>The chosen district and vendor number (di2 vendor6), or "" while none has been chosen.</summary>
        Public Shared ReadOnly Property VendorReturned As String
            Get
                Return _vendor
            End Get
        End Property

        ''' <summary>The chosen address number ("0" when none).</summary>
        Public Shared ReadOnly Property VendorAddressNumber As String
            Get
                Return _address
            End Get
        End Property

        Public Shared Sub CloseLookup()
            Dim f As LookupForm = _form
            _form = Nothing
            If f Is Nothing OrElse f.IsDisposed Then Exit Sub
            If f.InvokeRequired Then f.BeginInvoke(New Action(AddressOf f.Close)) Else f.Close()
        End Sub

    End Class

End Namespace
