Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once, as a user does (EntryPoint.main), on its own STA thread against the tests'
''' data folder, and runs test steps on that thread through the main window's message loop.
''' </summary>
Public NotInheritable Class AppHarness

    Private Shared _thread As Thread
    Private Shared _startError As Exception
    Private Shared _stuck As String
    Private Shared _idleSince As Date
    Private Shared ReadOnly _lock As New Object

    ''' <summary>The tests' own small data folder (copied beside the test assembly).</summary>
    Public Shared ReadOnly Property DataFolder As String
        Get
            Return Path.Combine(Path.GetDirectoryName(New Uri(GetType(AppHarness).Assembly.CodeBase).LocalPath), "data")
        End Get
    End Property

    ''' <summary>The running main window; starts the program on first use.</summary>
    Public Shared Function MainForm() As CybeLia.frmMain
        ' Once a step has held the UI thread past its time (or the start failed), every later test fails at once.
        If _stuck IsNot Nothing Then Throw New TimeoutException("The UI thread is still held by an earlier step: " & _stuck)
        SyncLock _lock
            If _thread Is Nothing Then
                ' Settings go to a folder of this run, so a test never reads a user's saved settings.
                TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathDataQCCUser = Path.Combine(Path.GetTempPath(), "cybelia-tests-" & Process.GetCurrentProcess().Id, "QCCUser")
                _thread = New Thread(Sub()
                                         Try
                                             CybeLia.EntryPoint.main(New String() {"DATA=" & DataFolder})
                                         Catch ex As Exception
                                             _startError = ex
                                         End Try
                                     End Sub)
                _thread.SetApartmentState(ApartmentState.STA)
                _thread.IsBackground = True
                _thread.Start()
            End If
        End SyncLock
        Dim until As Date = Date.Now.AddSeconds(120)
        Do
            Dim f = CybeLia.EntryPoint._mainForm
            ' The start is over once the tree is filled and no server call of the main window's Load has
            ' been running for a second; a step sent earlier would run inside that call's wait loop.
            If f IsNot Nothing AndAlso f.IsHandleCreated AndAlso f.Visible AndAlso f.tvMain.Nodes.Count > 0 AndAlso
               Not CybeLia.EntryPoint.__ServerCallInProgress Then
                If _idleSince = Date.MinValue Then _idleSince = Date.Now
                If _dialogTimer IsNot Nothing OrElse Date.Now - _idleSince > TimeSpan.FromSeconds(1) Then
                    If _dialogTimer Is Nothing Then f.Invoke(New Action(AddressOf StartDialogTimer))
                    Return f
                End If
            Else
                _idleSince = Date.MinValue
            End If
            If _startError IsNot Nothing Then Throw New Exception("The program failed to start", _startError)
            If Not _thread.IsAlive Then Throw New Exception("The program ended before showing its main window")
            Thread.Sleep(50)
        Loop While Date.Now < until
        _stuck = "the main window did not show"
        Throw New TimeoutException("The main window did not show")
    End Function

    ''' <summary>Runs a step on the program's UI thread and returns its result.</summary>
    Public Shared Function Run(Of T)(ByVal fn As Func(Of T)) As T
        Return CType(RunOnUi(fn), T)
    End Function

    Public Shared Sub Run(ByVal action As Action)
        RunOnUi(action)
    End Sub

    ''' <summary>A step still running after two minutes fails its test instead of hanging the run.</summary>
    Private Shared Function RunOnUi(ByVal uiStep As [Delegate]) As Object
        Dim f = MainForm()
        If Not f.InvokeRequired Then Return uiStep.DynamicInvoke()
        Dim ar = f.BeginInvoke(uiStep)
        If Not ar.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(2)) Then
            _stuck = "open forms: " & _openForms & "; last message box: " & LastMessage()
            Throw New TimeoutException("A step on the UI thread did not finish; " & _stuck)
        End If
        Return f.EndInvoke(ar)
    End Function

#Region "Message boxes and modal dialogs"

    Private Shared _dialogTimer As System.Windows.Forms.Timer

    ''' <summary>The texts of the message boxes the program showed, oldest first.</summary>
    Public Shared ReadOnly Messages As New List(Of String)

    ''' <summary>Answers for the next message boxes, in order; when empty, Yes/OK is given.</summary>
    Public Shared ReadOnly Answers As New Queue(Of DialogResult)

    ''' <summary>
    ''' Called, from a timer tick, for every other modal form; returns True when it has closed or handled it.
    ''' A step that may show a message box of its own should be started with the form's BeginInvoke.
    ''' </summary>
    Public Shared Property DialogHandler As Func(Of Form, Boolean)

    Private Shared Sub StartDialogTimer()
        _dialogTimer = New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler _dialogTimer.Tick, AddressOf AnswerDialogs
        _dialogTimer.Start()
    End Sub

    ''' <summary>A message box blocks the UI thread in its own loop, where this timer still ticks and answers it.</summary>
    Private Shared _openForms As String = ""
    Private Shared ReadOnly _answered As New HashSet(Of Form)

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        _openForms = String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(o) o.Name & If(o.Modal, " (modal)", "")))
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If _answered.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                _answered.Add(f)
                Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                SyncLock Messages
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                End SyncLock
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", flags).GetValue(f), MessageBoxButtons)
                If Answers.Count > 0 Then
                    f.DialogResult = Answers.Dequeue()
                ElseIf buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel Then
                    f.DialogResult = DialogResult.Yes
                Else
                    f.DialogResult = DialogResult.OK
                End If
            ElseIf f.Modal AndAlso DialogHandler IsNot Nothing AndAlso DialogHandler.Invoke(f) Then
                ' The test's own handler took it.
            ElseIf TypeOf f Is CybeLia.frmMessage AndAlso f.Visible AndAlso (f.Modal OrElse CType(f, CybeLia.frmMessage).btnOK.Enabled) Then
                ' The program's list of validation errors and warnings, when a save waits on it: its lines are kept as one
                ' message, and it is answered as the user does, Continue when it is offered, else Cancel (or what Answers
                ' holds). A list of errors shown without waiting stays open for the user to read.
                Dim list = CType(f, CybeLia.frmMessage)
                _answered.Add(f)
                SyncLock Messages
                    Messages.Add(String.Join(vbCrLf, list.qg1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colMessage").Value))))
                End SyncLock
                Dim answer As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), If(list.btnOK.Enabled, DialogResult.OK, DialogResult.Cancel))
                If answer = DialogResult.OK Then list.btnOK.PerformClick() Else list.btnCancel.PerformClick()
            ElseIf TypeOf f Is CybeLia.MessageBoxCustom Then
                ' The program's own message box (CybeLia.MessageBox.Show).
                Dim box = CType(f, CybeLia.MessageBoxCustom)
                _answered.Add(f)
                SyncLock Messages
                    Messages.Add(box.TextBox1.Text)
                End SyncLock
                If Answers.Count > 0 Then
                    box.DialogResult = Answers.Dequeue()
                Else
                    box.DialogResult = If(box.Yes.Visible, DialogResult.Yes, DialogResult.OK)
                End If
            End If
        Next
    End Sub

    ''' <summary>The last message box text, or "" when none was shown since ClearMessages.</summary>
    Public Shared Function LastMessage() As String
        SyncLock Messages
            Return If(Messages.Count = 0, "", Messages(Messages.Count - 1))
        End SyncLock
    End Function

    Public Shared Sub ClearMessages()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        Answers.Clear()
    End Sub

    ''' <summary>
    ''' Answers a file dialog as the user does: types <paramref name="file"/> into its name box and clicks its button
    ''' <paramref name="button"/> ("Open", "Save"); <paramref name="file"/> is used up. False when <paramref name="f"/> is no
    ''' such dialog or no file is waiting.
    ''' </summary>
    Public Shared Function AnswerFileDialog(ByVal f As Form, ByVal button As String, ByRef file As String) As Boolean
        Dim all As List(Of Control) = AllControls(f)
        Dim click As Button = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = button)
        Dim name As ComboBox = all.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
        If click Is Nothing OrElse name Is Nothing OrElse file Is Nothing Then Return False
        name.Text = file
        file = Nothing
        click.PerformClick()
        Return True
    End Function

    ''' <summary>The message a data form shows in its status bar (its status-strip manager's text).</summary>
    Public Shared Function FormStatus(ByVal frm As Form) As String
        Return CStr(frm.GetType.GetField("_SSManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm).getStatusMessage())
    End Function

    ''' <summary>Every control under <paramref name="c"/>, children after their parent.</summary>
    Public Shared Function AllControls(ByVal c As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each child As Control In c.Controls
            list.Add(child)
            list.AddRange(AllControls(child))
        Next
        Return list
    End Function

#End Region

End Class

''' <summary>
''' Tests that work as the program does before the district's batch environment is read (no batch to pick); the main
''' window's Load reads it at start, so that is put aside for each test and given back afterwards.
''' </summary>
Public MustInherit Class BeforeBatchEnvironment
    Implements IDisposable

    Private ReadOnly _batching As Boolean
    Private ReadOnly _openBatches() As CybeLia.BatchInfo.BatchRecord

    Protected Sub New()
        _batching = AppHarness.Run(Function() CybeLia.modGlobal._BatchData.booEnvironmentSet)
        _openBatches = AppHarness.Run(Function() CybeLia.modGlobal._BatchData._SearchData)
        AppHarness.Run(Sub() CybeLia.modGlobal._BatchData.booEnvironmentSet = False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppHarness.Run(Sub()
                           CybeLia.modGlobal._BatchData.booEnvironmentSet = _batching
                           CybeLia.modGlobal._BatchData._SearchData = _openBatches
                       End Sub)
    End Sub

End Class
