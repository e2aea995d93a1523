' Keeps one preferences form instance alive between uses: a user close hides the form instead of
' disposing it, and callers reshow it through DisplayRetainedValues. On load the form sets up
' toolbar icons, loads settings, builds fonts, restores its saved position and size, applies
' colour preferences and only then marks itself loaded. Edits are written through SaveSettings
' from two toolbar commands, one of which also closes the form.
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSetToQCCGlobalTabbingSettings As System.Windows.Forms.Button

    Public Event _PrefChangedPVImportSort As _PrefChangedPVImportSortEventHandler
    Public Event _PrefChangedPVImportVerbose As _PrefChangedPVImportVerboseEventHandler

    Private Sub frmPreferences_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only reached when closing was not cancelled, i.e. for a reason other than UserClosing;
        ' clearing the flag sends the next DisplayRetainedValues call down its first-show path.
        _FormLoaded = False
    End Sub

#Region "  Form events and other form controls  "

    Private Sub frmPreferences_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Position is remembered only in the Normal state, so a minimized or maximized location is
        ' never stored.
        If Me.WindowState = FormWindowState.Normal Then _PreferencesFormLocation = Me.Location
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancelling and hiding keeps the instance and its control values alive; the toolbar
            ' handlers' Me.Close() calls end up here too.
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub frmPreferences_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The save-and-stay commands, opacity bar and batch-info controls start hidden and
        ' unchecked on every load.
        tsmSaveAndStay.Visible = False
        tsbSaveAndStay.Visible = False
        HScrollBar1.Visible = False
        qlBatchInfo.Visible = False
        qchkBatchInfo.Visible = False
        qchkBatchInfo.Checked = False
        _forceBatchSearch = False

        ' Any setup failure is swallowed, so the form still opens with whatever settings did load.
        Try
            SetupIcons()
            LoadSettings()
            _UnderlineFont = New Font(qlCL.Font, FontStyle.Underline)
            _RegularFont = New Font(qlCL.Font, FontStyle.Regular)

            Dim locSize As String
            ' Builds "X,Y,Width,Height"; a location of (100,50) on a 400x300 form gives
            ' "100,50,400,300".
            locSize = CStr(_PreferencesFormLocation.X) & "," & CStr(_PreferencesFormLocation.Y) & "," & CStr(Me.Width) & "," & CStr(Me.Height)
            SetupFormLocSize(Me, locSize, True)
        Catch ex As Exception
        End Try

        'run this procedure at load to pick up the system-wide colors
        Try
            SetupColorPrefs()
        Catch ex As Exception

        End Try

        ' Set last and regardless of the swallowed errors above, so the form counts as loaded even
        ' if setup partly failed.
        _FormLoaded = True

    End Sub

    Private Sub frmPreferences_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'run this procedure at show to pick up the system-wide colors
        Try
            ' Colours are applied again at Shown as well as at Load.
            SetupColorPrefs()
        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub SetupIcons()
        Try
            Me.Icon = __AppIcon
            ' Each menu item and button pair goes through these locals for SetupMenuAndButtonAuto
            ' and is then assigned back to its fields.
            Dim tsmTemp As ToolStripMenuItem = tsmClose
            Dim tsbTemp As ToolStripButton = tsbClose
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoKILLAPP24", Nothing, Nothing)
            tsbClose = tsbTemp
            tsmClose = tsmTemp

            tsmTemp = tsmSaveAndReturn
            tsbTemp = tsbSaveAndReturn
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoRETURN24", Nothing, Nothing)
            tsbSaveAndReturn = tsbTemp
            tsmSaveAndReturn = tsmTemp

            tsmTemp = tsmSaveAndStay
            tsbTemp = tsbSaveAndStay
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoFLOPPY24", Nothing, Nothing)
            tsbSaveAndStay = tsbTemp
            tsmSaveAndStay = tsmTemp

            tsmTemp = tsmSelectAll
            tsbTemp = tsbSelectAll
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoCHECK24", Nothing, Nothing)
            tsbSelectAll = tsbTemp
            tsmSelectAll = tsmTemp

            tsmTemp = tsmClearAll
            tsbTemp = tsbClearAll
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoERASE24", Nothing, Nothing)
            tsbClearAll = tsbTemp
            tsmClearAll = tsmTemp

            tsmTemp = tsmPrintScreen
            tsbTemp = tsbPrintScreen
            SetupMenuAndButtonAuto(tsmTemp, tsbTemp, "icoPRINTSCREEN24", Nothing, Nothing)
            tsbPrintScreen = tsbTemp
            tsmPrintScreen = tsmTemp

            chkPin.Image = GetTELTANORIcon("icoTACK24").ToBitmap
            picInvoiceDateTip.Image = GetTELTANORIcon("icoHELPME16").ToBitmap

        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkPin_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPin.CheckedChanged
        ' Pinning keeps the form above other windows and swaps to the tacked icon; unpinning
        ' restores both.
        If chkPin.CheckState = CheckState.Checked Then
            Me.TopMost = True
            chkPin.Image = GetTELTANORIcon("icoTACKED24").ToBitmap
        Else
            Me.TopMost = False
            chkPin.Image = GetTELTANORIcon("icoTACK24").ToBitmap
        End If
    End Sub

    Private Sub HScrollBar1_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The scroll value is read as a percentage, so 75 gives an opacity of 0.75; both handlers
        ' do the same work so either event updates it.
        Me.Opacity = HScrollBar1.Value / 100
        ToolTip1.SetToolTip(HScrollBar1, "Opacity = " & Me.Opacity.ToString)
    End Sub

    Private Sub HScrollBar1_ValueChanged(sender As Object, e As System.EventArgs) Handles HScrollBar1.ValueChanged
        Me.Opacity = HScrollBar1.Value / 100
        ToolTip1.SetToolTip(HScrollBar1, "Opacity = " & Me.Opacity.ToString)
    End Sub

#Region "  Drawing methods  "

    ''' <summary>
    ''' ShowToo False only refreshes the controls from stored settings; True also makes the form
    ''' appear.
    ''' </summary>
    Public Sub DisplayRetainedValues(ByVal ShowToo As Boolean)
        If ShowToo Then
            'show and display, bring to front
            If Not _FormLoaded Then
                ' Before the first show, Load calls LoadSettings itself, so it is not called here.
                Me.Show()
            Else
                If Not Me.Visible Then
                    ' A hidden form is reloaded before it reappears, which discards edits that
                    ' were never saved; an already visible form is only brought forward with its
                    ' edits kept.
                    LoadSettings()
                    Me.Show()
                Else
                    Me.BringToFront()
                End If
            End If
        Else
            'just display
            LoadSettings()
        End If
    End Sub

    Private Sub Close_Click(sender As Object, e As EventArgs) Handles _
        tsmClose.Click, _
        tsbClose.Click
        Me.Close()
    End Sub

    Private Sub tsmSaveAndReturn_Click(sender As Object, e As EventArgs) Handles _
        tsmSaveAndReturn.Click, _
        tsbSaveAndReturn.Click
        ' Saves first, then closes, which for a user close only hides the form.
        SaveSettings()
        Me.Close()
    End Sub

    Private Sub tsbSaveAndStay_Click(sender As Object, e As EventArgs) Handles _
    tsmSaveAndStay.Click, _
    tsbSaveAndStay.Click
        ' Saves without hiding the form, though its menu item and button are hidden at load.
        SaveSettings()
    End Sub

#End Region

End Class
