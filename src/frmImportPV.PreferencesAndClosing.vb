' Holds the PV import form's state fields, the shared routines that sync the sort and verbose
' toolbar and menu items with preference flags, the constructor that picks a budget type flag from
' a user security string, and the closing handlers. Both preference routines act on the default
' form instance reached through My.Forms. On closing, the loaded flag is cleared and grid layout
' is saved; once closed, textbox keyup handlers are detached.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Validation
Imports TELTANORSystem.GUI.Common
Imports TELTANORSystem.Common
Imports TELTANORSystem.Common.Utilities

Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Delegates/Events"

#End Region

#Region "Variables"
    Private _dicVenAdds As New Dictionary(Of String, VenAdd)
    Private _successmsg As String = ""
    Private _mode As DATA_FORM_MODE = DATA_FORM_MODE.EMPTY_MODE
    Private _IsOverrideMode As Boolean = False
    Private _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable
    Private _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("PV")
    Private _AutonumberOn As Boolean = False
    Private _Description As String = "Import Pay Vaoucher (PV)"
    Private _CurrDiNo As String = ""
    Private _CurrYrNo As String = ""
    Private _BudgetTypeFlagPV As String = "W"
#End Region

#Region "Preferences"
    ''' <summary>
    ''' When the shared sort preference is set, both items are checked and the button reads ON;
    ''' otherwise both are cleared and it reads OFF.
    ''' </summary>
    Public Shared Sub PrefChangedSort()
        If _PrefPVImportSort Then
            My.Forms.frmImportPV.tsmSortRecords.Checked = True
            My.Forms.frmImportPV.tsbSortRecords.Checked = True
            My.Forms.frmImportPV.tsbSortRecords.Text = "Sorting is ON"
            Return
        End If
        My.Forms.frmImportPV.tsmSortRecords.Checked = False
        My.Forms.frmImportPV.tsbSortRecords.Checked = False
        My.Forms.frmImportPV.tsbSortRecords.Text = "Sorting is OFF"
    End Sub

    ''' <summary>
    ''' Applies the verbose preference to the default instance's menu item and button the same way
    ''' as the sort routine.
    ''' </summary>
    Public Shared Sub PrefChangedVerbose()
        If _PrefPVImportVerbose Then
            My.Forms.frmImportPV.tsmVerbose.Checked = True
            My.Forms.frmImportPV.tsbVerbose.Checked = True
            My.Forms.frmImportPV.tsbVerbose.Text = "Verbose is ON"
            Return
        End If
        My.Forms.frmImportPV.tsmVerbose.Checked = False
        My.Forms.frmImportPV.tsbVerbose.Checked = False
        My.Forms.frmImportPV.tsbVerbose.Text = "Verbose is OFF"
    End Sub
#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()

        ' Starts from "W" so that any rejected or unreadable security value leaves this default.
        _BudgetTypeFlagPV = "W"
        Try
            ' The length test guards Substring(48, 1), which reads the 49th character; a
            ' 48-character value skips the override and keeps "W".
            If UserSecurityManager.USERSEC_APYPMT.Value IsNot Nothing AndAlso _
                UserSecurityManager.USERSEC_APYPMT.Value.Length >= 49 Then
                Dim NewBudgetTypeFlagPV As String = UserSecurityManager.USERSEC_APYPMT.Value.Substring(48, 1)
                ' Only a nonblank "W", "R" or "A" replaces the default, so a space or any other
                ' character keeps "W".
                If Not String.IsNullOrEmpty(Trim(NewBudgetTypeFlagPV)) AndAlso "WRA".Contains(NewBudgetTypeFlagPV) Then
                    _BudgetTypeFlagPV = NewBudgetTypeFlagPV
                End If
            End If
        Catch ex As Exception
            'Do nothing
        End Try

    End Sub

#End Region

#Region "Forms Events"
    Private Sub frmImportPV_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Any error while detaching handlers is ignored so closing still completes.
            RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmImportPV_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
            Handles Me.FormClosing
        ' Clears the loaded flag before the grid layout is saved.
        _IsLoaded = False

        'save grid column widths and arrangement
        Dim arrCols(qgPV.Columns.Count - 1) As String
        Dim i As Integer = 0

        For Each oCol As DataGridViewColumn In qgPV.Columns
            arrCols(i) = oCol.Name & " " & oCol.Width.ToString & " " & oCol.DisplayIndex.ToString
            i = i + 1
        Next

        ' Saves the grid's column widths along with the form's location and size.
        SaveColumnWidthsLocSize(Me, qgPV, frmImportPVColumnWidths, frmImportPVLocSize, Nothing, Nothing)

    End Sub
#End Region

End Class
