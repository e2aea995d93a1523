' Lets the user switch eleven boolean display options on and off and publish them to a shared
' global settings object. The constructor copies the caller's settings into a private instance.
' Each checkbox edits only that copy. SaveSettings copies the values into
' modGlobal._POQuickViewInfo. The _MyChange flag separates checkbox changes made by the code from
' changes made by the user, so SetCheckboxes can load the boxes from _settings without the
' handlers writing back.
Option Strict On
Option Explicit On
Option Infer Off

Public Class frmPOQuickView
    Private _settings As POQuickViewSettings
    Public Sub New(ByVal settings As POQuickViewSettings)
        MyBase.New
        InitializeComponent()

        ' A separate instance lets the checkboxes change values without touching the caller's
        ' object, so closing without saving drops the edits. The settings argument must not be
        ' Nothing, or the first property read throws NullReferenceException.
        _settings = New POQuickViewSettings()
        _settings.HeaderInfoHeaderLabels = settings.HeaderInfoHeaderLabels
        _settings.HeaderInfoHeader = settings.HeaderInfoHeader
        _settings.HeaderInfoVendorPhone = settings.HeaderInfoVendorPhone
        _settings.HeaderInfoVendorShippingInfo = settings.HeaderInfoVendorShippingInfo
        _settings.ItemInfoHeaderLabels = settings.ItemInfoHeaderLabels
        _settings.ItemInfoItemData = settings.ItemInfoItemData
        _settings.ItemInfoItemAccount = settings.ItemInfoItemAccount
        _settings.ItemInfoItemDesc = settings.ItemInfoItemDesc
        _settings.ItemInfoItemReceipt = settings.ItemInfoItemReceipt
        _settings.AcctSumHeaderLabels = settings.AcctSumHeaderLabels
        _settings.AcctSumItemAccount = settings.AcctSumItemAccount
    End Sub

#Region " Form and Control behavior "
    ''' <summary>
    ''' True only while SetCheckboxes is running. Setting Checked in code raises CheckedChanged
    ''' whenever the value changes, and this flag tells each handler to ignore that event instead of
    ''' writing back into _settings.
    ''' </summary>
    Private _MyChange As Boolean

    ''' <summary>
    ''' Removes the key-up handlers attached in the Load handler. Any exception is swallowed so that
    ''' closing the form cannot fail here.
    ''' </summary>
    Private Sub frmPOQuickView_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            modGlobal.RemoveHandlersForTELTANORTextBoxKeyup(Me)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The icons and the checkbox states are set up before the shared key-up handlers are attached.
    ''' A failure while attaching those handlers is ignored, and the form still opens.
    ''' </summary>
    Private Sub frmPOQuickView_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetupIcons()
        SetCheckboxes()

        Try
            modGlobal.AddHandlersForTELTANORTextBoxKeyup(Me)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each menu item is set up together with its matching toolbar button and is given a named icon
    ''' resource.
    ''' </summary>
    Private Sub SetupIcons()
        modGlobal.SetupMenuAndButtonAuto(tsmExit, tsbExit, "icoKILLAPP24", Nothing, Nothing)
        modGlobal.SetupMenuAndButtonAuto(tsmSaveAndReturn, tsbSaveAndReturn, "icoRETURN24", Nothing, Nothing)
        modGlobal.SetupMenuAndButtonAuto(tsmSaveAndStay, tsbSaveAndStay, "icoFLOPPY24", Nothing, Nothing)
        modGlobal.SetupMenuAndButtonAuto(tsmClearAll, tsbClearAll, "icoERASE24", Nothing, Nothing)
        modGlobal.SetupMenuAndButtonAuto(tsmSelectAll, tsbSelectAll, "icoCHECK24", Nothing, Nothing)
        modGlobal.SetupMenuAndButtonAuto(tsmPrintScreen, tsbPrintScreen, "icoPRINTSCREEN24", Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The flag is raised before the first assignment and lowered after the last one. Every change
    ''' event raised in between therefore leaves _settings untouched, and _settings stays the only
    ''' source of the displayed state.
    ''' </summary>
    Private Sub SetCheckboxes()
        _MyChange = True
        ckbHIHeaderLabels.Checked = _settings.HeaderInfoHeaderLabels
        ckbHIHeader.Checked = _settings.HeaderInfoHeader

        ckbIIHeaderLabels.Checked = _settings.ItemInfoHeaderLabels
        ckbIIItemData.Checked = _settings.ItemInfoItemData
        ckbIIItemAccount.Checked = _settings.ItemInfoItemAccount
        ckbIIItemDesc.Checked = _settings.ItemInfoItemDesc
        ckbIIItemReceipt.Checked = _settings.ItemInfoItemReceipt

        ckbASHeaderLabels.Checked = _settings.AcctSumHeaderLabels
        ckbASItemAccount.Checked = _settings.AcctSumItemAccount
        ckbHIVendorPhone.Checked = _settings.HeaderInfoVendorPhone
        ckbHIVendorShipping.Checked = _settings.HeaderInfoVendorShippingInfo
        _MyChange = False
    End Sub
    ''' <summary>
    ''' Copies all eleven values one by one into the shared global object. The form keeps its
    ''' private copy, so any changes made after a Save and Stay are published only by another save.
    ''' </summary>
    Private Sub SaveSettings()
        modGlobal._POQuickViewInfo.HeaderInfoHeaderLabels = _settings.HeaderInfoHeaderLabels
        modGlobal._POQuickViewInfo.HeaderInfoHeader = _settings.HeaderInfoHeader
        modGlobal._POQuickViewInfo.HeaderInfoVendorPhone = _settings.HeaderInfoVendorPhone
        modGlobal._POQuickViewInfo.HeaderInfoVendorShippingInfo = _settings.HeaderInfoVendorShippingInfo
        modGlobal._POQuickViewInfo.ItemInfoHeaderLabels = _settings.ItemInfoHeaderLabels
        modGlobal._POQuickViewInfo.ItemInfoItemData = _settings.ItemInfoItemData
        modGlobal._POQuickViewInfo.ItemInfoItemAccount = _settings.ItemInfoItemAccount
        modGlobal._POQuickViewInfo.ItemInfoItemDesc = _settings.ItemInfoItemDesc
        modGlobal._POQuickViewInfo.ItemInfoItemReceipt = _settings.ItemInfoItemReceipt
        modGlobal._POQuickViewInfo.AcctSumHeaderLabels = _settings.AcctSumHeaderLabels
        modGlobal._POQuickViewInfo.AcctSumItemAccount = _settings.AcctSumItemAccount

    End Sub
#End Region

#Region " Checkbox Events "

    ''' <summary>
    ''' Like every checkbox handler below, this copies the box state into the private settings only
    ''' when the user made the change, not when SetCheckboxes did.
    ''' </summary>
    Private Sub ckbHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIHeaderLabels.CheckedChanged
        If Not _MyChange Then
            _settings.HeaderInfoHeaderLabels = ckbHIHeaderLabels.Checked
        End If
    End Sub


    ''' <summary>
    ''' One handler serves two boxes. The sender reference selects which property to update, and any
    ''' sender other than the phone box is treated as the shipping box.
    ''' </summary>
    Private Sub ckbHIVendorPhone_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIVendorPhone.CheckedChanged, ckbHIVendorShipping.CheckedChanged
        If Not _MyChange Then
            If sender Is ckbHIVendorPhone Then
                _settings.HeaderInfoVendorPhone = ckbHIVendorPhone.Checked
            Else
                _settings.HeaderInfoVendorShippingInfo = ckbHIVendorShipping.Checked
            End If
        End If
    End Sub

    Private Sub ckbShowHeader_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIHeader.CheckedChanged
        If Not _MyChange Then
            _settings.HeaderInfoHeader = ckbHIHeader.Checked
        End If
    End Sub


    Private Sub ckbIIHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIHeaderLabels.CheckedChanged
        If Not _MyChange Then
            _settings.ItemInfoHeaderLabels = ckbIIHeaderLabels.Checked
        End If
    End Sub

    Private Sub ckbIIItemData_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemData.CheckedChanged
        If Not _MyChange Then
            _settings.ItemInfoItemData = ckbIIItemData.Checked
        End If
    End Sub

    Private Sub ckbIIItemAccount_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemAccount.CheckedChanged
        If Not _MyChange Then
            _settings.ItemInfoItemAccount = ckbIIItemAccount.Checked
        End If
    End Sub

    Private Sub ckbIIItemDesc_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemDesc.CheckedChanged
        If Not _MyChange Then
            _settings.ItemInfoItemDesc = ckbIIItemDesc.Checked
        End If
    End Sub

    Private Sub ckbIIItemReceipt_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemReceipt.CheckedChanged
        If Not _MyChange Then
            _settings.ItemInfoItemReceipt = ckbIIItemReceipt.Checked
        End If
    End Sub

    Private Sub ckbASHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbASHeaderLabels.CheckedChanged
        If Not _MyChange Then
            _settings.AcctSumHeaderLabels = ckbASHeaderLabels.Checked
        End If
    End Sub

    Private Sub ckbASItemAccount_CheckedChanged(sender As Object, e As EventArgs) Handles ckbASItemAccount.CheckedChanged
        If Not _MyChange Then
            _settings.AcctSumItemAccount = ckbASItemAccount.Checked
        End If
    End Sub
#End Region

#Region " Toolbar and menu events "

    ''' <summary>
    ''' Both the menu item and the toolbar button close the form without calling SaveSettings, so
    ''' any unsaved checkbox edits are lost.
    ''' </summary>
    Private Sub tsmExit_Click(sender As Object, e As EventArgs) Handles tsmExit.Click, tsbExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The save runs before Close, so the global object already holds the new values when the form
    ''' is gone.
    ''' </summary>
    Private Sub tsmSaveAndReturn_Click(sender As Object, e As EventArgs) Handles tsmSaveAndReturn.Click, tsbSaveAndReturn.Click
        SaveSettings()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Publishes the current values and leaves the form open for more edits.
    ''' </summary>
    Private Sub tsmSaveAndStay_Click(sender As Object, e As EventArgs) Handles tsmSaveAndStay.Click, tsbSaveAndStay.Click
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Updates _settings first and then refreshes the boxes through SetCheckboxes. Because
    ''' _MyChange is set during the refresh, no handler overwrites the new values. Nothing is
    ''' published until a save command runs.
    ''' </summary>
    Private Sub tsmSelectAll_Click(sender As Object, e As EventArgs) Handles tsmSelectAll.Click, tsbSelectAll.Click
        _settings.HeaderInfoHeaderLabels = True
        _settings.HeaderInfoHeader = True
        _settings.ItemInfoHeaderLabels = True
        _settings.ItemInfoItemData = True
        _settings.ItemInfoItemAccount = True
        _settings.ItemInfoItemDesc = True
        _settings.ItemInfoItemReceipt = True
        _settings.AcctSumHeaderLabels = True
        _settings.AcctSumItemAccount = True
        _settings.HeaderInfoVendorPhone = True
        _settings.HeaderInfoVendorShippingInfo = True
        SetCheckboxes()
    End Sub

    ''' <summary>
    ''' This mirrors Select All with False values, again changing _settings first and then
    ''' refreshing the boxes from it.
    ''' </summary>
    Private Sub tsmClearAll_Click(sender As Object, e As EventArgs) Handles tsmClearAll.Click, tsbClearAll.Click
        _settings.HeaderInfoHeaderLabels = False
        _settings.HeaderInfoHeader = False
        _settings.ItemInfoHeaderLabels = False
        _settings.ItemInfoItemData = False
        _settings.ItemInfoItemAccount = False
        _settings.ItemInfoItemDesc = False
        _settings.ItemInfoItemReceipt = False
        _settings.AcctSumHeaderLabels = False
        _settings.AcctSumItemAccount = False
        _settings.HeaderInfoVendorPhone = False
        _settings.HeaderInfoVendorShippingInfo = False
        SetCheckboxes()
    End Sub

    ''' <summary>
    ''' Passes this form to the shared print routine in modGlobal.
    ''' </summary>
    Private Sub tsmPrintScreen_Click(sender As Object, e As EventArgs) Handles tsmPrintScreen.Click, tsbPrintScreen.Click
        modGlobal.PrintForm(Me)
    End Sub

#End Region

End Class
