Imports System.IO

''' <summary>
''' Attachments of a transaction through the classic viewer (frmViewFilesQuick, GLPXCM 14.01-14.04), as a PO payment form
''' opens it for its PO payments ("PM"). The tests use their own document keys (J7...), which no other test attaches to.
''' </summary>
Public Class AttachmentTests
    Implements IDisposable

    ''' <summary>The file the open-file dialog picks next, and the description the upload form is given.</summary>
    Private Shared _pickFile As String
    Private Shared _description As String
    Private Shared _saving As Boolean

    ''' <summary>The test's own small folder of files to attach.</summary>
    Private Shared ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "j7-attach-" & Process.GetCurrentProcess().Id)

    Public Sub New()
        AppHarness.DialogHandler = AddressOf Answer
        Directory.CreateDirectory(_folder)
        ' Mono's file dialog opens in the folder it used last (kept per user, so possibly the crowded temp folder, which its
        ' list cannot draw): it is pointed at this test's own folder.
        Dim config As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig")
        If config IsNot Nothing Then config.GetMethod("SetValue").Invoke(Nothing, New Object() {"FileDialog", "LastFolder", _folder})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.DialogHandler = Nothing
    End Sub

    ''' <summary>Picks _pickFile in the open-file dialog; fills the description of the upload form and saves it.</summary>
    Private Shared Function Answer(ByVal f As Form) As Boolean
        Dim up As CybeLia.frmViewFilesUploadQuick = TryCast(f, CybeLia.frmViewFilesUploadQuick)
        If up IsNot Nothing Then
            If _saving OrElse Not up.tsbSave.Enabled Then Return False
            ' Posted, so this tick ends and the message boxes the save shows are answered by the next ticks.
            _saving = True
            up.txtDesc.Text = _description
            up.BeginInvoke(New Action(Sub()
                                          up.tsbSave.PerformClick()
                                          ' A save the form refused leaves it open: the user gives up and closes it.
                                          If Not up.IsDisposed AndAlso up.Visible Then up.tsbClose.PerformClick()
                                          _saving = False
                                      End Sub))
            Return True
        End If
        Return AppHarness.AnswerFileDialog(f, "Open", _pickFile)
    End Function

    ''' <summary>A text file of <paramref name="length"/> characters under the temp folder.</summary>
    Private Shared Function MakeFile(ByVal name As String, ByVal length As Integer) As String
        Dim p As String = Path.Combine(_folder, name)
        Dim text As New System.Text.StringBuilder
        Do While text.Length < length
            text.Append(name & " line " & text.Length & vbCrLf)
        Loop
        File.WriteAllText(p, text.ToString(0, length), System.Text.Encoding.ASCII)
        Return p
    End Function

    ''' <summary>Opens the viewer on PM <paramref name="key"/> of district 05, FY 2026, as frmPOPaymentsX does.</summary>
    Private Shared Function OpenViewer(ByVal key As String) As CybeLia.frmViewFilesQuick
        Return AppHarness.Run(Function()
                                  Dim v As New CybeLia.frmViewFilesQuick
                                  v.GetAttachmentData("PM", key, "05", "26")
                                  v.Show()
                                  Application.DoEvents()
                                  Return v
                              End Function)
    End Function

    Private Shared Function Status(ByVal v As Form) As String
        Return AppHarness.Run(Function() AppHarness.AllControls(v).OfType(Of StatusStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).
                                  First(Function(i) i.Name = "tsslMessage").Text)
    End Function

    Private Shared Function Rows(ByVal v As CybeLia.frmViewFilesQuick) As List(Of String)
        Return AppHarness.Run(Function() v.grdMain.Rows.Cast(Of DataGridViewRow).
                                  Select(Function(r) CStr(r.Cells("Description").Value) & "|" & CStr(r.Cells("UploadDate").Value)).ToList)
    End Function

    Private Shared Sub Upload(ByVal v As CybeLia.frmViewFilesQuick, ByVal file As String, ByVal description As String)
        _pickFile = file
        _description = description
        AppHarness.Run(Sub() v.tsbImport.PerformClick())
    End Sub

    <Fact>
    Public Sub TwoFilesAdded_AreListed_OneOpensWithItsBytes_DeleteRemovesIt()
        AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim v = OpenViewer("J7PM01")
        Try
            Assert.Empty(Rows(v))
            Assert.Equal("No data to display for PM J7PM01", Status(v))
            Dim first As String = MakeFile("invoice.txt", 300)
            Dim second As String = MakeFile("receipt.txt", 129)
            Upload(v, first, "J7 invoice scan")
            Assert.Contains("Attachment was added", AppHarness.LastMessage())
            ' The list bound again has a current row, and the viewer offers Delete for it at once.
            Assert.True(AppHarness.Run(Function() v.tsbDelete.Enabled))
            Upload(v, second, "J7 receipt")
            Dim today As String = Date.Today.ToString("MM\/dd\/yyyy")
            Assert.Equal({"J7 invoice scan|" & today, "J7 receipt|" & today}, Rows(v).ToArray)

            ' Display File writes the file to the user's temp folder under its document id.
            Dim docId As String = AppHarness.Run(Function()
                                                     v.grdMain.CurrentCell = v.grdMain.Rows(1).Cells("Description")
                                                     v.tsbDisplayFile.PerformClick()
                                                     Return CStr(v.grdMain.Rows(1).Cells("DocID").Value)
                                                 End Function)
            Dim written As String = Path.Combine(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser, "temp", docId & ".TXT")
            If Not File.Exists(written) Then written = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" & docId & ".TXT"
            Assert.Equal(File.ReadAllBytes(second), File.ReadAllBytes(written))

            AppHarness.Run(Sub()
                               v.grdMain.CurrentCell = v.grdMain.Rows(0).Cells("Description")
                               v.tsbDelete.PerformClick()
                           End Sub)
            Assert.Equal({"J7 receipt|" & today}, Rows(v).ToArray)
            AppHarness.Run(Sub() v.tsbRefresh.PerformClick())
            Assert.Equal({"J7 receipt|" & today}, Rows(v).ToArray)
            ' Once the last one is deleted there is nothing left to display.
            AppHarness.Run(Sub() v.tsbDelete.PerformClick())
            Assert.Empty(Rows(v))
            Assert.False(AppHarness.Run(Function() v.tsbDisplayFile.Enabled))
        Finally
            AppHarness.Run(Sub() v.Close())
        End Try
    End Sub

    <Fact>
    Public Sub SecondViewerOpened_FirstStillListsItsOwnFiles()
        AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim first = OpenViewer("J7PM03")
        Dim second As CybeLia.frmViewFilesQuick = Nothing
        Try
            Upload(first, MakeFile("first.txt", 60), "J7 first document")
            second = OpenViewer("J7PM04")
            AppHarness.Run(Sub() first.tsbRefresh.PerformClick())
            Assert.Equal({"J7 first document|" & Date.Today.ToString("MM\/dd\/yyyy")}, Rows(first).ToArray)
        Finally
            AppHarness.Run(Sub() first.Close())
            If second IsNot Nothing Then AppHarness.Run(Sub() second.Close())
        End Try
    End Sub

    <Fact>
    Public Sub UploadWithoutDescription_IsRefused_AndPOAttachmentsAreViewOnly()
        AppHarness.MainForm()
        AppHarness.ClearMessages()
        Dim v = OpenViewer("J7PM02")
        Try
            Upload(v, MakeFile("nodesc.txt", 40), "")
            Assert.Equal("A description must be selected.", AppHarness.LastMessage())
            ' A file of a type the list lacks leaves no type chosen: the save says so rather than doing nothing.
            AppHarness.ClearMessages()
            Upload(v, MakeFile("scan.png", 40), "J7 scan")
            Assert.NotEqual("", AppHarness.LastMessage())
            AppHarness.Run(Sub() v.tsbRefresh.PerformClick())
            Assert.Empty(Rows(v))
        Finally
            AppHarness.Run(Sub() v.Close())
        End Try
        ' The tests' user may only view PO attachments (USERSEC ATTCHPO 1): the viewer offers no upload for a PO.
        Dim po = AppHarness.Run(Function()
                                    Dim q As New CybeLia.frmViewFilesQuick
                                    q.GetAttachmentData("PO", "J7PO01", "05", "26")
                                    q.Show()
                                    Return q
                                End Function)
        Try
            Assert.False(AppHarness.Run(Function() po.tsbImport.Visible))
            Assert.Equal("No data to display for PO J7PO01", Status(po))
        Finally
            AppHarness.Run(Sub() po.Close())
        End Try
    End Sub

    <Fact>
    Public Sub AddressLookupClickedWithNoVendor_LeavesTheButtonEnabled()
        AppHarness.MainForm()
        Dim enabled As Boolean = AppHarness.Run(Function()
                                                    Using f As New Form
                                                        ' As frmChangePCL020 sets it up: the address lookup button beside the remit address.
                                                        Dim vd As New CybeLia.ucVendorDisplay With {.ShowAddressLookupButton = True, .ShowRemitOnly = True}
                                                        f.Controls.Add(vd)
                                                        f.Show()
                                                        vd.btnVALookup.PerformClick()
                                                        Return vd.btnVALookup.Enabled
                                                    End Using
                                                End Function)
        Assert.True(enabled)
    End Sub

End Class
