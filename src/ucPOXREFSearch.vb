' A search panel that sends purchase requisition, purchase order or prior-year liability lookups
' to a server over a socket and turns the fixed-width reply into table rows. On load it fills the
' type list for cboType, lays out the columns of _dtDisplay and resets the inputs. PerformSearch
' validates the child controls, and GetData packs the inputs into one key string, sends it and
' spins on the shared _IsProcessing flag. ProcessDatabaseReturn or HandleTimeout, raised through
' _SCB, fill the table and clear that flag, and PerformSearch then returns the filled _dtDisplay.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANORClassInterfaces
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures


Public Class ucPOXREFSearch
#Region "Class Level"
    Private holdLDistrictName As String
    Private holdDistIndex As Integer

    Private IsLoading As Boolean

    ''' <summary>
    ''' Backs cboType; its Value column holds the two-letter code that ends the request key.
    ''' </summary>
    Private _dtType As New DataTable("_dtType")
    ''' <summary>
    ''' Result rows for the caller; cleared at the start of each GetData and refilled from the
    ''' server reply.
    ''' </summary>
    Private _dtDisplay As New DataTable("_dtDisplay")

    Private Shared _SearchSocket As TELTANORSocketProxy
    ''' <summary>
    ''' Wait flag for GetData's loop; it is Shared, so every instance of this control reads and
    ''' writes the same flag.
    ''' </summary>
    Private Shared _IsProcessing As Boolean
    Private Shared _SaveSuccessful As Boolean

#End Region
#Region "Properties, Methods, etc."

#Region "Constructor"
#End Region

#Region "Destructor"
#End Region

#Region "Functions"

    ''' <summary>
    ''' Puts the panel back to its starting state: type RQ, empty reference and years.
    ''' </summary>
    Public Sub ClearSelection()
        On Error Resume Next

        cboType.SelectedValue = "RQ"

        qtbReference.Text = ""
        qtbYears.Text = ""

    End Sub

    Public Sub SelectSearchBox()
        Try
            cboType.Focus()
        Catch ex As Exception
            ' *** Just trap it, this is the first try. 
        End Try
    End Sub

    ''' <summary>
    ''' Runs ValidateChildren first so the Validating and Validated handlers pad the reference and
    ''' cap the years before the key string is built.
    ''' </summary>
    Public Function PerformSearch() As DataTable

        Try
            ValidateChildren()
        Catch ex As Exception
            ' *** Trap, just in case. 
        End Try

        ' Blocks until the reply or a timeout has been handled, so the returned table is already
        ' complete or empty.
        GetData(_MySocketProxy)

        Return _dtDisplay

    End Function

    ''' <summary>
    ''' Returns False and moves focus to the reference box when it is blank, whitespace only or
    ''' zero, for example "000".
    ''' </summary>
    Public Function ValidateData() As Boolean

        If Trim(qtbReference.Text) = "" OrElse CInt(qtbReference.Text) = 0 Then
            qtbReference.Focus()
            _mainForm.DisplayStatus("Reference is required and may not be zero.", "", False, False)
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Must run only once per instance, because adding an existing column name to a DataTable
    ''' throws; Load is its only caller here.
    ''' </summary>
    Private Function BuildDataTable() As String

#Region "cboType datatable"
        With _dtType
            .Columns.Add("Value")
            .Columns.Add("Description")

            Dim dr As DataRow

            dr = _dtType.NewRow
            dr("Value") = "RQ"
            dr("Description") = "RQ - Purchase requisition"
            .Rows.Add(dr)

            dr = _dtType.NewRow
            dr("Value") = "PO"
            dr("Description") = "PO - Purchase order"
            .Rows.Add(dr)

            dr = _dtType.NewRow
            dr("Value") = "CL"
            dr("Description") = "CL - Prior year liability"
            .Rows.Add(dr)

        End With

        With cboType
            Try
                ' Unbinds any earlier source before binding _dtType, ignoring any error from the
                ' unbind.
                .DataSource = Nothing
            Catch ex As Exception
            End Try
            .DataSource = _dtType
            .DisplayMember = "Description"
            .ValueMember = "Value"
            .SelectedValue = "RQ"
        End With
#End Region

#Region "_dtDisplay Datatable"

        ' Columns added by name only are String columns, so every parsed field is stored as text.
        With _dtDisplay
            .Columns.Add("Type")
            .Columns.Add("FY")
            .Columns.Add("Ref")
            .Columns.Add("Account")
            .Columns.Add("Amount")
            .Columns.Add("VendorNum")
            .Columns.Add("VendorName")
        End With
#End Region

        Return ""

    End Function

    Protected Friend Function GetData(ByRef SearchSocket As TELTANORSocketProxy) As String

        Dim strMessage As String = Nothing

        ' Key layout is district padded to 3, the full year from GetFullYear, years padded to 2,
        ' reference padded to 6, then the type code; for district "7", years "3", reference "125"
        ' and type PO it is "007", the full year, "03", "000125", "PO".
        Dim str As String = TELTANORClass.UserDiNo.PadLeft(3, "0") & GetFullYear(TELTANORClass.UserYear) & qtbYears.Text.PadLeft(2, "0") & qtbReference.Text.PadLeft(6, "0") & cboType.SelectedValue.ToString

        _dtDisplay.Rows.Clear()

#Region "Set Up Command Arguments"
#Region "Clear old data"

        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS      'Add Record field into VB classes.
        ' Empties the record cache so rows from an earlier reply are not parsed again.
        _SCB.ResetRecords()
#End Region

        ' Handlers are attached per request and removed when the request finishes, so each reply
        ' is processed once.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout

        _IsProcessing = True

        Dim ti As New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Command "12" and option "60" are the values ProcessDatabaseReturn matches on to
        ' recognise this reply.
        _MySocketProxy.SendCommand(ti,
                                   New ServerCommandInfo(ti, "12", "60", "00", "N", str))
#End Region

#Region "wait for return"

        ' DoEvents keeps the UI pumping so socket callbacks can run and clear the flag.
        Do While _IsProcessing

            Application.DoEvents()

        Loop

#End Region
        ' Sorts only the default view, and as text; four-digit years still order correctly.
        _dtDisplay.DefaultView.Sort = "FY DESC"

        Return strMessage
    End Function

    Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim sngMsg() As String = Nothing

        Dim lngReclen As Integer = MH.strRec_Size
        Dim lngNumRecs As Integer = MH.strNum_Recs
        Dim lngCmd As Long = MH.strCmd

        ' Only command 12, option 60 is handled; status 1 and 2 keep waiting, 3 loads rows, 4 ends
        ' with no rows.
        Select Case lngCmd

            Case 12
                Dim lngOpt As Integer = MH.strOption
                Select Case lngOpt
                    Case 60
                        Select Case CInt(MH.strStatus)
                            Case 1
                                _IsProcessing = True
                            Case 2
                                _IsProcessing = True
                            Case 3
                                sngMsg = _SCB.Records
                                If Not sngMsg Is Nothing Then
                                    ' Splits the cached block into records of the length given in
                                    ' the message header.
                                    Dim ss() As String = SplitRecords(sngMsg, lngReclen, False)
#Region "Process Array"

                                    With _dtDisplay
                                        Dim dr As DataRow

                                        For Each s As String In ss

                                            dr = .NewRow
                                            ' Mid is 1-based: Type 1-2, FY 3-6, Ref 7-12, Account
                                            ' 13-72, Amount 73-88, VendorNum 89-94, VendorName
                                            ' 95-124.
                                            dr("Type") = Mid(s, 1, 2)
                                            dr("FY") = Mid(s, 3, 4)
                                            dr("Ref") = Mid(s, 7, 6)
                                            dr("Account") = Trim(Mid(s, 13, 60))
                                            dr("Amount") = Trim(Mid(s, 73, 16))
                                            dr("VendorNum") = Mid(s, 89, 6)
                                            dr("VendorName") = Trim(Mid(s, 95, 30))


                                            .Rows.Add(dr)

                                        Next

                                    End With

#End Region

                                End If

                                ' Detaches before clearing the flag so the next GetData starts
                                ' with no handlers attached.
                                Call remDatabaseEventHandles()

                                _IsProcessing = False
                            Case 4
                                Call remDatabaseEventHandles()

                                _IsProcessing = False
                        End Select
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Ends the wait after a server timeout, leaving _dtDisplay with whatever rows it already had,
    ''' normally none.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        'Toolkit was reset due to timeout.

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        _IsProcessing = False

    End Sub

    Private Sub remDatabaseEventHandles()

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDatabaseReturn
        Catch ex As Exception
        End Try

        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

    End Sub

#Region "Control Enter/Leave validations"
    ''' <summary>
    ''' Handles both text boxes, selecting existing text so typing replaces it.
    ''' </summary>
    Private Sub qtbReference_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbYears.Enter, qtbReference.Enter

        On Error Resume Next

        ' *** Here, sender could be any one of several TELTANORTextBoxes, so declare a temp one to do the work in. 
        Dim t As TELTANORTextBox = DirectCast(sender, TELTANORTextBox)

        If Not String.IsNullOrEmpty(t.Text) Then
            t.SelectAll()
        End If

    End Sub

    Private Sub qtbReference_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles qtbReference.Validating

        On Error Resume Next

        ' *** Here, sender could be any one of several TELTANORTextBoxes, so declare a temp one to do the work in. 
        Dim t As TELTANORTextBox = DirectCast(sender, TELTANORTextBox)

        If Not String.IsNullOrEmpty(t.Text) Then
            ' Pads the reference to six digits, for example "125" becomes "000125", matching the
            ' padding used in the key.
            t.Text = t.Text.PadLeft(6, "0")
        End If

    End Sub

#End Region

#End Region

#End Region

#Region "Form/Tool calls"
    ''' <summary>
    ''' BuildDataTable must run before ClearSelection, because selecting "RQ" needs cboType already
    ''' bound.
    ''' </summary>
    Private Sub ucPOXREFSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BuildDataTable()
        ClearSelection()

    End Sub

#End Region

#Region "Key Press"
    Private Sub ucPOXREFSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles qtbYears.KeyDown, cboType.KeyDown, qtbReference.KeyDown

        ' Enter in the type box, years box or reference box starts a search through the main form.
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
            _mainForm.cmdSearch("PR", "", False)

        End If

    End Sub

    Private Sub qtbYears_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtbYears.Validated

        If qtbYears.Text <> "" Then
            ' Caps the years value after validation, for example "15" becomes "10" with a status
            ' message.
            If CInt(qtbYears.Text) > 10 Then
                _mainForm.DisplayStatus("Years may not be greater than 10.", "", False, False)
                qtbYears.Text = "10"
            End If
        End If

    End Sub
#End Region

End Class
