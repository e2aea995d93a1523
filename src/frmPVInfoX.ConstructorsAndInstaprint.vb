' Sets up the pay voucher form's shared security and budget-type state, builds the form through
' three chained constructors, and renders the on-screen voucher as fixed-width text for
' InstaPrint. The shared constructor runs once, before any instance exists, and fixes the
' encumbrance flag and batch environment for every form of this class. Each instance constructor
' then sets up controls, fiscal year, grid and dropdowns in a set order. For output, Instaprint
' calls InspectDetailString, which joins PVHeaderString, PVDetailString and the audit label into
' one string laid out for a 93-column page.
Option Explicit On
Option Strict On
Imports System.Text
Imports APDataEnvironment
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.VisualElements.Dimensions
Imports TELTANORSystem.Forms
Imports AccountsManager
Imports VendorManager

Partial Public Class frmPVInfoX
    Inherits System.Windows.Forms.Form
	Implements IDataForm

    Private WithEvents _AccountsBulkValidation As AccountsBulkValidation
    Private WithEvents _MessageForm As frmMessage
    Private _successmsg As String = ""
    Private _NewPVNumber As String = ""
    Private booAcctError As Boolean = False

	' Constants used in column indexing

	' column index variables
    ''' <summary>
    ''' get the column indexs for the grid and for the flexgrid
    ''' </summary>
    Private Sub LoadGridColumnIndices()
        ' Each index is looked up by column name. If a lookup throws, the assignments after it are
        ' skipped, so those indices keep their earlier values until this runs again after the grid
        ' has its columns.
        Try
            COLI_ACCTLOOKUP = qgPV.Columns(COLN_AcctLookup).Index
            COLI_ACCTNUMBER = qgPV.Columns(COLN_AcctNumber).Index
            COLI_PAYMENT = qgPV.Columns(COLN_Payment).Index
            COLI_DESCRIPTION = qgPV.Columns(COLN_Description).Index
            COLI_DESCRIPTION2 = qgPV.Columns(COLN_Description2).Index
            COLI_USETAXFLAG = qgPV.Columns(COLN_UseTaxFlag).Index
            COLI_USETAX = qgPV.Columns(COLN_UseTax).Index
            COLI_1099FLAG = qgPV.Columns(COLN_1099Flag).Index
            COLI_DISCOUNTFLAG = qgPV.Columns(COLN_DiscountFlag).Index
            COLI_NETPAYMENT = qgPV.Columns(COLN_NetPayment).Index
            COLI_BDGBAL = qgPV.Columns(COLN_BdgBal).Index
            COLI_SEQNO = qgPV.Columns(COLN_SeqNo).Index
            COLI_WARRANTNO = qgPV.Columns(COLN_WarrantNo).Index
            COLI_ROWNUMBER = qgPV.Columns(COLN_RowNumber).Index
            COLI_PAYMENTOLD = qgPV.Columns(COLN_PaymentOld).Index
            COLI_ACCOUNTOLD = qgPV.Columns(COLN_AccountOld).Index
        Catch ex As Exception
            'Assume that the columns are not available to index yet
        End Try
    End Sub

#Region " Routines used to implement IDataForm / BaseForm "

#End Region


    ''' <summary>
    ''' Shared by every open instance of the form. Each instance constructor sets it back to False,
    ''' so opening a new form also clears override mode for forms already open.
    ''' </summary>
    Private Shared _IsOverrideMode As Boolean = False

    ''' <summary>
    ''' Both writable flags are read once, when the class is first used, so later changes in
    ''' security are not seen by forms opened afterwards.
    ''' </summary>
    Private Shared _ApplicationWritable As Boolean = SystemSecurityManager.IsApplicationWritable()

    Private Shared _NodeWritable As Boolean = SystemSecurityManager.IsNodeWritable("PV")

    ''' <summary>
    ''' Defaults to W. The shared constructor replaces it only with W, R or A.
    ''' </summary>
    Private Shared _BudgetTypeFlagPV As String = "W"


    ''' <summary>
    ''' Runs once per application, before the first instance constructor, so the batch environment
    ''' and budget flag are shared by all voucher forms.
    ''' </summary>
    Shared Sub New()
        _currBatchEnvironment = PVManager.GetBatchEnvironment

        'Retrieve current value of APYPMT to get encumber flag of Budget Type field.
        _BudgetTypeFlagPV = "W"
        Try
            If UserSecurityManager.USERSEC_APYPMT.Value IsNot Nothing Then
                ' The flag is the character at zero-based position 48, so the value needs at least
                ' 49 characters. For example, a 60-character value with "R" at position 48 gives
                ' "R"; a 40-character value leaves "W".
                If UserSecurityManager.USERSEC_APYPMT.Value.Length >= 49 Then
                    Dim encumbrancetype As String
                    encumbrancetype = UserSecurityManager.USERSEC_APYPMT.Value.Substring(48, 1)
                    If Not String.IsNullOrEmpty(Trim(encumbrancetype)) Then
                        ' A blank character or any letter other than W, R or A leaves "W". Any
                        ' exception also leaves "W", because the catch is empty.
                        If ("WRA".Contains(Encumbrancetype)) Then
                            _BudgetTypeFlagPV = encumbrancetype
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The account class is set up before ClearForm, and SetFY runs before
    ''' UpdateSoftwareDate, which receives _currFY.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetupIcons()
        _IsOverrideMode = False
        SetUpStatusStrips()
        SplitContainer1.BringToFront()
        modGlobal.SetUpAccountClass(qacAccount, modGlobal.objDistrict, True)
        ClearForm()
        SetFY()
        modGlobal.UpdateSoftwareDate(qdpInvoiceDate, _currFY)
        With qgPV
            ' If any header step throws, the remaining grid setup is skipped silently and
            ' construction continues.
            Try
                .GlobalGLDSYSDistrict = CType(modGlobal.objDistrict, IMasterfileRetriever)
                ' The account number header uses a fixed-width font, aligned left.
                .Columns(COLN_AcctNumber).HeaderCell.Style.Font = New System.Drawing.Font("Courier New", 9.0F, FontStyle.Regular)
                .Columns(COLN_AcctNumber).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                If modGlobal.objDistrict.AcctTitle Is Nothing Then
                    .Columns(COLN_AcctNumber).HeaderText = "District Account Class not defined"
                Else
                    .Columns(COLN_AcctNumber).HeaderText = modGlobal.objDistrict.AcctTitle.Trim()
                End If
            Catch ex As Exception
            End Try
        End With
        EnforceBatchEnvironment()
        ' The separate-check box can be used only when PVManager reports that separate checks are
        ' needed for this connection.
        qcbSeparateCheck.Enabled = PVManager.IsSeparateCheckNeeded(EntryPoint._MySocketProxy)
        PopulateLocalUseDropdown()
        PopulateBatchesDropDown()
        EnableOverrideMenu()
        PopulateUseTaxFlags()
        Populate1099Flags()
        ' One access result enables or disables both the attachments toolbar button and the
        ' attachments menu item.
        attchinfo = AttachmentsManager.GetAttachmentAccessForModule("PV")
        tsbAttachments.Enabled = attchinfo.HasAccess
        tsmAttachments.Enabled = attchinfo.HasAccess
    End Sub

    Public Sub New(ByVal mode As DATA_FORM_MODE)
        Me.New()
        ' The mode is stored before SetFormMode runs, so the field already matches the mode being
        ' applied.
        _mode = mode
        SetFormMode(mode)
    End Sub

    Public Sub New(ByVal mode As DATA_FORM_MODE, ByVal record As PVManager.PVRecord)
        Me.New(mode)
        ' The record is assigned only after the base setup and the mode are in place.
        CurrPVRecord = record
    End Sub


	'The _NeedASearch Variable is used to indicate to the frmAcctNoLookup.AcctSelected function, 
	'that a search for the Account Info is to be done. This is required, because it is a public method, 
	'and other forms or classes may call it, outside this class & form.
	Private _NeedASearch As Boolean = False

	' autonumberon variable keeps track of whether the pv folder wants to number the pv's automatically
    Private _AutonumberOn As Boolean = False


#Region " Grid Stuff "

    Private _hatchColor As System.Drawing.Color = Color.White

    ''' <summary>
    ''' Both instance flags copy the shared writable flags at construction and are True only when
    ''' the application and the "PV" node are both writable.
    ''' </summary>
    Private _isChangeModeAllowed As Boolean = (_ApplicationWritable And _NodeWritable)

    Private _isDeleteAllowed As Boolean = (_ApplicationWritable And _NodeWritable)

    Private _SaveEnabled As Boolean = True

    Private _FormCaption As String = "Pay Voucher "
#End Region

    Private COLACCTLOOKUPINDEX As Integer = 0

    Private Sub Instaprint()
        ' A blank or missing save location falls back to an InstaPrintData folder under the
        ' program's startup path.
        If inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim() = "" Then
            inpMain.FileSaveLocation = Application.StartupPath & "\InstaPrintData\"
        End If
        ' Clears earlier text so a repeat print does not append to the last one.
        inpMain.ClearText()
        ' The whole report, header, detail and audit text, goes in as one string at index 0.
        inpMain.AddLine(InspectDetailString(), 0)
        inpMain.ShowInstaPrint(False)
    End Sub

    Private Function InspectDetailString() As String
        Dim sb As New StringBuilder
        sb.Append(PVHeaderString())
        PVDetailString()
        sb.Append(PVDetailString())
        ' The audit text is added only while its label is visible, and starts on a new line after
        ' the detail block.
        If lblAuditInfo.Visible Then
            sb.AppendLine()
            sb.Append(lblAuditInfo.Text)
        End If
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Returns the account table when the grid has any rows. Otherwise it returns a centred
    ''' placeholder line.
    ''' </summary>
    Private Function PVDetailString() As String
        Dim sb As New StringBuilder
        Dim padding As Integer = 0
        If qgPV.RowCount > 0 Then
            sb.Append(BuildPVTable())
        Else
            ' The message is 28 characters long, so 46.5 - 14 = 32.5, and CInt rounds this to the
            ' even value 32 spaces. That centres it on the 93-column page.
            padding = CInt(46.5 - "***No Pay Voucher Records***".Length / 2)
            sb.Append(Space(padding))
            sb.AppendLine("***No Pay Voucher Records***")
        End If
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Builds the title block, voucher fields, vendor and remit addresses, a rule line and the
    ''' account lines as fixed-width text.
    ''' </summary>
    Private Function PVHeaderString() As String
        Dim sb As New StringBuilder
        Dim line As New StringBuilder
        Dim padding As Integer = 0
        Dim spaces As String = ""
        Try
            sb = New StringBuilder
            line.Append("District: ")
            line.Append(TELTANORClass.UserDiNo)
            ' (93 - 11) / 2 = 41 is the column where "Pay Voucher" starts. For example, a
            ' 3-character district number makes the prefix 13 characters long, so 28 spaces are
            ' added.
            padding = CInt((93 - "Pay Voucher".Length) / 2) - line.ToString().Length
            ' A district text longer than 41 characters makes the padding negative. PadRight then
            ' throws, and the catch returns an empty header.
            spaces = spaces.PadRight(padding, " "c)
            line.Append(spaces)
            line.Append("Pay Voucher")
            padding = 0
            spaces = ""
            ' Right-aligns "TELTANOR/OASIS" so it ends at column 93. With the line above at 52
            ' chars the padding is 93 - 52 - 14 = 27.
            padding = 93 - line.ToString().Length - "TELTANOR/OASIS".Length
            spaces = spaces.PadRight(padding, " "c)
            line.Append(spaces)
            line.Append("TELTANOR/OASIS")
            padding = 0
            spaces = ""
            sb.AppendLine(line.ToString())
            sb.AppendLine()
            line = New StringBuilder
            line.Append("Pay Voucher: ")
            line.Append(qtbPayvoucher.Text)
            line.Append("     Invoice Date: ")
            line.Append(modGlobal.FormatTELTANORDateString(qdpInvoiceDate.DateOnScreen))
            line.Append(Space(5))
            line.Append("Place on separate check: " & modGlobal.BooleanToHPYesNo(qcbSeparateCheck.Checked, False))
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            line.AppendLine()
            line.Append("Description: ")
            line.Append(qtbDescription.Text)
            line.Append(Space(5))
            line.Append(qlLocalUse.Text)
            line.Append(Space(1))
            line.Append(qcbLocalUse.Text)
            padding = 69 - line.ToString().Length
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            ' When the combo box is hidden, the batch text is printed without the "Batch Number: "
            ' label.
            If qcbBatchNumber.Visible Then
                line.Append("Batch Number: ")
                line.Append(qcbBatchNumber.Text)
            Else
                line.Append(qtbBatchNumber.Text)
            End If
            line.Append(Space(5))
            line.Append("Payment Due: ")
            line.Append(modGlobal.FormatTELTANORDateString(qdpPaymentDue.DateOnScreen))
            line.Append(Space(5))
            line.Append("Discount: ")
            line.Append(qtbDiscount.Text & "%")
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            line.AppendLine()
            line.Append("Vendor No/Address: ")
            ' A blank vendor address prints only the vendor number and the withholding label text,
            ' with no slash.
            If CoreRoutines.BlankStringValue(UcVendorDisplay1.VendorAddress) Then
                line.Append(UcVendorDisplay1.VendorNumber & " " & UcVendorDisplay1.qlWithhold.Text)
            Else
                line.Append(UcVendorDisplay1.VendorNumber & "/" & UcVendorDisplay1.VendorAddress & " " & UcVendorDisplay1.qlWithhold.Text)
            End If
            sb.AppendLine(line.ToString())
            ' These lines add two empty lines before the address block.
            line = New StringBuilder
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            Dim vendorLines() As String = Split(UcVendorDisplay1.VendorName, vbCrLf)
            Dim remitLines() As String = Split(UcVendorDisplay1.VendorRemitName, vbCrLf)
            spaces = Space(15)
            line.Append(spaces)
            line.Append("Vendor name/address")
            spaces = Space(20)
            line.Append(spaces)
            line.Append("Remit name/address")
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            spaces = Space(8)
            line.Append(spaces)
            line.Append(vendorLines(0))
            ' The remit column starts at column 48 (8 indent + 40). A vendor line longer than 40
            ' chars gets no padding, so the remit line follows it directly.
            padding = Math.Max(0, 40 - vendorLines(0).Length)
            spaces = Space(padding)
            line.Append(spaces)
            line.Append(remitLines(0))
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            ' Every address row is written even when both sides are empty, so the block always
            ' takes five lines.
            If UBound(vendorLines) >= 1 Then
                spaces = Space(8)
                line.Append(spaces)
                line.Append(vendorLines(1))
            End If
            If UBound(remitLines) >= 1 Then
                If UBound(vendorLines) >= 1 Then
                    padding = Math.Max(0, 40 - vendorLines(1).Length)
                Else
                    ' With no vendor line at this position, 48 spaces put the remit text at column
                    ' 48. That is the same column reached by 8 indent + vendor text + (40 - vendor
                    ' length) padding. For example, 8 + 11 + 29 = 48.
                    padding = 48
                End If
                spaces = Space(padding)
                line.Append(spaces)
                line.Append(remitLines(1))
            End If
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            If UBound(vendorLines) >= 2 Then
                spaces = Space(8)
                line.Append(spaces)
                line.Append(vendorLines(2))
            End If
            If UBound(remitLines) >= 2 Then
                If UBound(vendorLines) >= 2 Then
                    padding = Math.Max(0, 40 - vendorLines(2).Length)
                Else
                    padding = 48
                End If
                spaces = Space(padding)
                line.Append(spaces)
                line.Append(remitLines(2))
            End If
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            If UBound(vendorLines) >= 3 Then
                spaces = Space(8)
                line.Append(spaces)
                line.Append(vendorLines(3))
            End If
            If UBound(remitLines) >= 3 Then
                If UBound(vendorLines) >= 3 Then
                    padding = Math.Max(0, 40 - vendorLines(3).Length)
                Else
                    padding = 48
                End If
                spaces = Space(padding)
                line.Append(spaces)
                line.Append(remitLines(3))
            End If
            sb.AppendLine(line.ToString())
            line = New StringBuilder
            If UBound(vendorLines) >= 4 Then
                spaces = Space(8)
                line.Append(spaces)
                line.Append(vendorLines(4))
            End If
            If UBound(remitLines) >= 4 Then
                If UBound(vendorLines) >= 4 Then
                    padding = Math.Max(0, 40 - vendorLines(4).Length)
                Else
                    padding = 48
                End If
                spaces = Space(padding)
                line.Append(spaces)
                line.Append(remitLines(4))
            End If
            sb.AppendLine(line.ToString())
            ' A 93-character underscore rule separates the header from the account lines.
            sb.AppendLine("".PadRight(93, "_"c))
            line = New StringBuilder
            ' The account table is added only when the grid cell at (1, 0) is not blank. Otherwise
            ' a centred placeholder is added.
            If Not CoreRoutines.BlankStringValue(qgPV.GetCellValue(1, 0).ToString()) Then
                line.Append(BuildPVTable())
            Else
                ' 46.5 - 22 / 2 = 35.5, and CInt rounds to the even value 36 spaces.
                padding = CInt(46.5 - "***No Account Lines***".Length / 2)
                spaces = Space(padding)
                line.Append(spaces)
                line.Append("***No Account Lines***")
            End If
            sb.AppendLine(line.ToString())
        Catch ex As Exception
            ' Any exception throws away the partly built header, and the caller gets an empty
            ' string instead.
            Return ""
        End Try
        Return sb.ToString()
    End Function
End Class
