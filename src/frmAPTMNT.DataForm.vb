' Implements the IDataForm contract for a Move/Hold payment transaction form and keeps its
' settings between openings. Most interface members either forward to form routines such as
' RefreshData, ResetValues, cmdChange and cmdInspect, or return fixed values. The dirty flag is
' mirrored as "*" on a "tsiDirty" item of the upper status strip, and it drives a confirmation
' prompt when the form closes. On its first activation the form shows PO payments for the current
' PV row. On closing it stores, for each visible grid, the column order in shared arrays and the
' column widths, location/size and splitter distance in _APTMNTData, then calls NegateFrmAPTMNT.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.DataBase.ADODB
Imports TELTANORSystem.Utilities
Imports QSSNETControlsAPI
Imports TELTANORSystem.GUI
Imports CybeLia.GlobalServerCalls
Imports clientServices.APPayments

Partial Public Class frmAPTMNT
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Class Variables"
    Private _ReadyToProcessData As Boolean = False
    Private _AutonumberOn As Boolean = False
    ''' <summary>
    ''' Set only by SetDirtyFlag or the IsDirty setter and cleared by ClearDirtyFlag; when True,
    ''' FormClosing asks before letting the form close.
    ''' </summary>
    Private _IsDirty As Boolean = False
    Private _BatchNumber As String = ""
    Private _BatchDesc As String = ""
    Private _FormCaption As String = "Move / Hold Transaction "
    Private _VendorSearchIsDone As Boolean = False
    Private _KeepMsg As Boolean = False
    Private _MoveMsg As String = ""
    Private _TnxType As String = ""
    Private _CurrFY4 As String = ""
    Private _CurrFY2 As String = ""
    ''' <summary>
    ''' False until the first Activated event, which then loads the PO payment detail once.
    ''' </summary>
    Private _DidSplit As Boolean = False
    Private _currPaymentRow As Integer = -1
    Private _KeepCol As Boolean = False
    Private LostColor As Color = SystemColors.Control
    Private GotColor As Color = Color.Bisque
    ''' <summary>
    ''' Column display order of the PV, PO and CL grids, kept for the next opening of the form.
    ''' </summary>
    Private Shared frmAPTMNTColumnIndicesPV() As Integer
    ''' <summary>
    ''' Each array is sized to its grid's column count at the last close with that grid visible; it
    ''' stays Nothing until such a close happens.
    ''' </summary>
    Private Shared frmAPTMNTColumnIndicesPO() As Integer
    Private Shared frmAPTMNTColumnIndicesCL() As Integer
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Form Stuff, Mode, Status, etc"

#Region "Public Properties and Methods"
    ''' <summary>
    ''' The flag is cleared even when the status strips do not exist yet; the marker is blanked only
    ''' if the strip has an item keyed "tsiDirty".
    ''' </summary>
    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        _IsDirty = False
        If _SSManager IsNot Nothing Then
            If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                _SSManager.UpperStatusStrip.Items("tsiDirty").Text = ""
            End If
        End If
    End Sub
    Public Sub ClearForm() Implements IDataForm.ClearForm
        Call ResetValues()
    End Sub
    Public Sub CloseForm() Implements IDataForm.CloseForm
        If _IsDirty Then
        End If
    End Sub
    Public Sub CloseForm(ByVal caller As Object) Implements IDataForm.CloseForm
        If _IsDirty Then
        End If
    End Sub
    Public ReadOnly Property CurrDataObject() As Object
        Get
            Return Nothing
        End Get
    End Property
    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
        Return False
    End Function
    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
        Return False
    End Function
    Public Sub DisplayData() Implements IDataForm.DisplayData
        ' _LoadingValues is raised only while RefreshData(True, True) runs.
        _LoadingValues = True
        Call RefreshData(True, True)
        _LoadingValues = False
        _KeepMsg = False
    End Sub
    ''' <summary>
    ''' The data argument is ignored; display always comes from RefreshData.
    ''' </summary>
    Public Sub DisplayData(ByVal data As Object) Implements IDataForm.DisplayData
        DisplayData()
    End Sub
    ''' <summary>
    ''' Interface to display data and set form mode
    ''' </summary>
    ''' <param name="mode">The DATA_FORM_MODE to set the form mode to before displaying data</param>
    Public Sub DisplayData(ByVal data As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.DisplayData
        ' The mode is stored before refreshing, so RefreshData runs under the new mode.
        Me.Mode = mode
        DisplayData()
    End Sub
    ''' <summary>
    ''' Blank or whitespace-only messages are not logged, but they still go to the status strip, so
    ''' DisplayStatus("") clears the strip without adding to the message list.
    ''' </summary>
    Public Sub DisplayStatus(ByVal msg As String) Implements IDataForm.DisplayStatus
        If Trim(msg) <> "" Then
            AddDisplayedMessage("Move/Hold Payments", msg)
        End If
        If _SSManager IsNot Nothing Then
            _SSManager.setStatusMessage(msg)
        End If
    End Sub
    ''' <summary>
    ''' The status strips are built on first use. Any failure in setup or in updating the panel is
    ''' swallowed, so a missing strip leaves the mode text unshown and does not throw. The panel
    ''' shows ModeString(theMode) followed by extraMessage.
    ''' </summary>
    Private Sub DisplayMode(ByVal theMode As DATA_FORM_MODE, Optional ByVal extraMessage As String = "") Implements IDataForm.DisplayMode
        If _SSManager Is Nothing Then
            Try
                SetUpStatusStrips()
            Catch
            End Try
        End If
        Try
            _SSManager.DataAccessModePanel.Visible = True
            _SSManager.DataAccessModePanel.Text = ModeString(theMode) & extraMessage
        Catch
        End Try
    End Sub
    Public Sub GetData() Implements IDataForm.GetData
    End Sub
    Public Sub GetData(ByVal parms As Object) Implements IDataForm.GetData
    End Sub
    Public Property HatchColor() As Color
        Get
        End Get
        Set(ByVal value As Color)
        End Set
    End Property
    Public ReadOnly Property ID() As String
        Get
            Return ""
        End Get
    End Property
    Public Property IsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal value As Boolean)
            _IsDirty = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by _APTMNTMode; setting it only stores the value and does not update the mode panel.
    ''' </summary>
    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _APTMNTMode
        End Get
        Set(ByVal value As DATA_FORM_MODE)
            _APTMNTMode = value
        End Set
    End Property
    Public Function SaveData() As Boolean Implements IDataForm.SaveData
    End Function
    Public Function SaveData(ByVal data As Object) As Boolean Implements IDataForm.SaveData
    End Function
    ''' <summary>
    ''' Marks the form dirty only after it has loaded, outside INIT mode, and while it is neither
    ''' closing nor skipping validation, so changes made while loading or closing are not counted as
    ''' edits.
    ''' </summary>
    Public Sub SetDirtyFlag() Implements IDataForm.SetDirtyFlag
        If _FormLoaded AndAlso Mode <> DATA_FORM_MODE.INIT Then
            If _FormIsClosing = False AndAlso _SkipValidation = False Then
                _IsDirty = True
                If _SSManager IsNot Nothing Then
                    If _SSManager.UpperStatusStrip.Items.ContainsKey("tsiDirty") Then
                        _SSManager.UpperStatusStrip.Items("tsiDirty").Text = "*"
                    End If
                End If
            End If
        End If
    End Sub
    Public Sub SetFormMode() Implements IDataForm.SetFormMode
    End Sub
    ''' <summary>
    ''' Only CHANGE and INSPECT are acted on; any other mode is ignored.
    ''' </summary>
    Public Sub SetFormMode(ByVal mode As DATA_FORM_MODE) Implements IDataForm.SetFormMode
        If mode = DATA_FORM_MODE.CHANGE Then
            Call cmdChange()
        ElseIf mode = DATA_FORM_MODE.INSPECT Then
            Call cmdInspect()
        End If
    End Sub
    Public Sub ShowForm(ByVal caller As Object) Implements IDataForm.ShowForm
    End Sub
    Public Sub ShowForm(ByVal caller As Object, ByVal mode As DATA_FORM_MODE) Implements IDataForm.ShowForm
    End Sub
    Public Function ValidateData() As Boolean Implements IDataForm.ValidateData
        Return False
    End Function
    ''' <summary>
    ''' The data argument is ignored.
    ''' </summary>
    Public Function ValidateData(ByVal data As Object) As Boolean Implements IDataForm.ValidateData
        Return ValidateData()
    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Stores the DisplayIndex of every column of grid in indices, and of grid2 in indices2 when
    ''' grid2 is given.
    ''' </summary>
    Private Sub SaveColumnDisplayIndices(ByVal grid As DataGridView, ByRef indices() As Integer, ByVal grid2 As DataGridView, ByRef indices2() As Integer)
        If grid IsNot Nothing Then
            ReDim indices(grid.Columns.Count - 1)
            For i As Integer = 0 To grid.Columns.Count - 1
                indices(i) = grid.Columns(i).DisplayIndex
            Next
        End If
        If grid2 IsNot Nothing Then
            ReDim indices2(grid2.Columns.Count - 1)
            For i As Integer = 0 To grid2.Columns.Count - 1
                indices2(i) = grid2.Columns(i).DisplayIndex
            Next
        End If
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus; _DidSplit keeps ShowPOPayments to the
    ''' first activation.
    ''' </summary>
    Private Sub frmAPTMNT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _DidSplit = False Then
            _DidSplit = True
            ShowPOPayments(qgPV.GetCurrentRow())
        End If
    End Sub

    Private Sub frmAPTMNT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        WindowMenu_Add(Me, "", True)
        Try
            ' Errors while removing the text box key-up handlers are ignored so that the close
            ' completes.
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmAPTMNT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If the user declines, the close is cancelled before any setting is saved and
            ' _FormIsClosing stays False.
            If _IsDirty AndAlso Not ConfirmClose("Move/Hold " & TnxTypeDesc() & " (" & TnxType & ")") Then
                e.Cancel = True
                Exit Sub
            End If
            ' Setting this before anything else stops SetDirtyFlag from marking the form during
            ' teardown. DoEvents then lets pending messages run.
            _FormIsClosing = True
            Application.DoEvents()
            ' The PV, PO and CL grids are handled alike, and only when visible, so a hidden grid
            ' keeps the widths and order it had last time.
            If qgPV.Visible Then
                SaveColumnDisplayIndices(qgPV, frmAPTMNTColumnIndicesPV, Nothing, Nothing)
                ' Location and size, and the splitter distance, are recorded only from a Normal
                ' window. A maximized or minimized form passes "" so its bounds are not stored.
                If WindowState = FormWindowState.Normal Then
                    Try
                        SaveColumnWidthsLocSize(Me, qgPV, _APTMNTData.frmAPTMNTColumnWidths, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                    ' All three blocks write the same SplitContainer2 distance, so it does not
                    ' matter which grid was visible.
                    _APTMNTData.frmAPTMNTSplitter2 = SplitContainer2.SplitterDistance
                Else
                    Try
                        SaveColumnWidthsLocSize(Me, qgPV, _APTMNTData.frmAPTMNTColumnWidths, "", Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                End If
            End If
            If qgPOPaymentDetail.Visible Then
                SaveColumnDisplayIndices(qgPOPaymentDetail, frmAPTMNTColumnIndicesPO, Nothing, Nothing)
                If WindowState = FormWindowState.Normal Then
                    Try
                        SaveColumnWidthsLocSize(Me, qgPOPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsPO, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                    ' Same splitter value as in the PV block.
                    _APTMNTData.frmAPTMNTSplitter2 = SplitContainer2.SplitterDistance
                Else
                    Try
                        SaveColumnWidthsLocSize(Me, qgPOPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsPO, "", Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                End If
            End If
            If qgCLPaymentDetail.Visible Then
                SaveColumnDisplayIndices(qgCLPaymentDetail, frmAPTMNTColumnIndicesCL, Nothing, Nothing)
                If WindowState = FormWindowState.Normal Then
                    Try
                        SaveColumnWidthsLocSize(Me, qgCLPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsCL, _APTMNTData.frmAPTMNTLocSize, Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                    ' Same splitter value as in the PV block.
                    _APTMNTData.frmAPTMNTSplitter2 = SplitContainer2.SplitterDistance
                Else
                    Try
                        SaveColumnWidthsLocSize(Me, qgCLPaymentDetail, _APTMNTData.frmAPTMNTColumnWidthsCL, "", Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                End If
            End If
            DisplayStatus("Saving Settings ...")
            ' Called after every grid's settings have been written into _APTMNTData.
            _APTMNTData.NegateFrmAPTMNT()
        Catch ex As Exception
            ' Any error in saving settings is printed to the console, and the form still closes.
            Console.WriteLine(ex.Message)
        End Try
        ' Runs after both success and failure, clearing "Saving Settings ..." from the strip
        ' without logging a message.
        DisplayStatus("")
    End Sub
#End Region

#End Region
End Class
