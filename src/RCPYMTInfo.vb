' Keeps the revenue cash (RC) search criteria, the parsed search results and the header and detail
' records of one item, and exchanges them with a server as fixed-width text. Search, DeleteRC,
' AddRCRecord and UpdateRCRecord each take the shared __ServerCallInProgress gate and attach a
' reply handler plus HandleTimeout to _SCB. They then send one or more commands and spin on
' Application.DoEvents until the handler or the timeout clears _IsSearching, _IsProcessing,
' _IsUpdating or _IsDeleting. The handlers slice the cached reply records by position into
' _SearchData or the header and detail structures, and build the DataSets the grids read.
' UpdateDataRow depends on grid rows staying at the same indices as _SearchData.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports CybeLia.GlobalServerCalls

Public Class RCPYMTInfo
    ''' <summary>
    ''' Command code sent with every request and checked in every reply. The option constants below
    ''' also serve as reply status codes: the add, update and delete handlers compare MH.strStatus
    ''' with C_OPTION_CHANGE ("03"), C_OPTION_DELETE ("04") and C_OPTION_SEARCH ("05").
    ''' </summary>
    Const C_CMD_RC As String = "11"
    ''' <summary>
    ''' Option "05" asks for a list of matches built from the full search string, while option "01"
    ''' asks for one item, a header record followed by its detail records.
    ''' </summary>
    Const C_OPTION_SEARCH As String = "05"
    Const C_OPTION_RECORD As String = "01"
    Const C_OPTION_ADD As String = "02"
    Const C_OPTION_CHANGE As String = "03"
    Const C_OPTION_DELETE As String = "04"

#Region " Structures "

    ''' <summary>
    ''' Each of these four structures wraps one record type. The String argument of every
    ''' constructor is never read; VB structures cannot declare a parameterless Sub New, so the
    ''' argument only gives a way to run the initializer. An instance made without it, for example
    ''' by ReDim, leaves the record field at its default value.
    ''' </summary>
    Public Structure RevCashHeaderRecord
        ' Main header record that identifies Revenue Cash Payment
        Public RevCashHeader As TELTANORSystem.Databases.GLDSYS.RC_HEADER
        Public Sub New(ByVal dummy As String)
            RevCashHeader = New TELTANORSystem.Databases.GLDSYS.RC_HEADER("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Detail counterpart of RevCashHeaderRecord. AddRCRecord and UpdateRCRecord serialize an array
    ''' of these from the RCData argument, one AsString per element.
    ''' </summary>
    Public Structure RevCashDetailRecord
        ' Details for Revenue Cash Payment
        Public RevCashDetail As TELTANORSystem.Databases.GLDSYS.REV_CASH
        Public Sub New(ByVal dummy As String)
            RevCashDetail = New TELTANORSystem.Databases.GLDSYS.REV_CASH("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Same record type as RevCashHeaderRecord, kept in a separate field so that
    ''' ProcessRevCashRecord can fill it for the "RC" transaction type.
    ''' </summary>
    Public Structure RevCashRCHeaderRecord
        ' Main header record that identifies Revenue Cash R/C
        Public RevCashRCHeader As TELTANORSystem.Databases.GLDSYS.RC_HEADER
        Public Sub New(ByVal dummy As String)
            RevCashRCHeader = New TELTANORSystem.Databases.GLDSYS.RC_HEADER("New")
        End Sub
    End Structure

    ''' <summary>
    ''' ProcessRevCashRecord fills an array of these, and AddRevCashDetailDataToGrid reads that
    ''' array to build the detail grid.
    ''' </summary>
    Public Structure RevCashRCDetailRecord
        ' Details for Revenue Cash R/C
        Public RevCashRCDetail As TELTANORSystem.Databases.GLDSYS.REV_CASH
        Public Sub New(ByVal dummy As String)
            RevCashRCDetail = New TELTANORSystem.Databases.GLDSYS.REV_CASH("New")
        End Sub
    End Structure

    ''' <summary>
    ''' Builds the fixed-width request for a list search. Every string setter stores a value that is
    ''' already padded and cut to its field width, and every getter applies the same rule again.
    ''' Because each getter calls Trim or PadLeft on its backing field, every string property must
    ''' be assigned before ToString or HeaderString is called; an unassigned field is Nothing.
    ''' </summary>
    Class RevCashSearchParms
        ' District Number 2 FORMAT (H2)
        Private _District As String
        ' Fiscal Year  2 FORMAT (H2)
        Private _FiscalYear As String
        ' TNX Number 6 FORMAT(H6)
        ' If tnx number is spaces in Lo or Hi Number then return all
        ' record that match parms | and | tnx>=tnxlo or tnx<=tnxhi
        ' Only one number can be used in this case. (either lo or hi) 
        Private _TNXLoNumber As String
        ''' <summary>
        ''' A blank Lo or Hi value is stored as an empty string and read back as six spaces, so an
        ''' open end of the range still takes up its six positions in ToString.
        ''' </summary>
        Private _TNXHiNumber As String
        ' Batch Number 4 FORMAT (H4)
        Private _BatchLoNumber As String
        ''' <summary>
        ''' Same rule as the TNX range, four wide: blank is stored as empty and read back as four
        ''' spaces, and anything else is left-padded with zeros.
        ''' </summary>
        Private _BatchHiNumber As String
        ' Vendor Number 6 FORMAT (H6)
        Private _VendorLoNumber As String
        ''' <summary>
        ''' Same rule as the TNX range: blank is stored as empty and read back as Space(6). A value
        ''' such as "1234" becomes "001234".
        ''' </summary>
        Private _VendorHiNumber As String
        ' Vendor name 30  FORMAT (A30)
        Private _VendorName As String
        ' Item Description 30 FORMAT (A30)
        Private _Description As String
        ' Date Entered  8 FORMAT (C8)
        Private _DateEnteredLo As Date
        ''' <summary>
        ''' Every date in this class has a Lo/Hi pair, and each end goes out either as eight spaces,
        ''' when it equals MinDate, or as a CCYYMMDD string.
        ''' </summary>
        Private _DateEnteredHi As Date
        ' INV Date Range 8  FORMAT (C8)
        Private _InvDateLo As Date
        Private _InvDateHi As Date
        ' Paid Date Range 8  FORMAT (C8)
        Private _DatePaidLo As Date
        Private _DatePaidHi As Date
        ' Paid Date Field C8  FORMAT(C8)
        Private _AuditDateLo As Date
        Private _AuditDateHi As Date
        ' Audit ID  4  FORMAT(A4)
        Private _AuditID As String
        ' Non-Paid ONLY FLAG      1 FORMAT(L1)
        Private _UnPaidOnlyFlag As String
        ' TNX Type (always RO for this search) 1 FORMAT(A1)
        Private _TransType As String
        ' Payment Due (Revised Due Date) RANGE    16 FORMAT (2*C8)
        Private _PaymentDueLo As Date
        Private _PaymentDueHi As Date
        ''' <summary>
        ''' Serialized last, padded or cut to 35 spaces, so it fixes the length of the tail of the
        ''' request.
        ''' </summary>
        Private _Filler As String

        '  Filler      35   A35

        Public Sub New()
        End Sub
        ''' <summary>
        ''' Sentinel for an unset date: ToString writes eight spaces in place of any date that
        ''' equals this value. Callers that want an open-ended range must assign MinDate explicitly,
        ''' because a Date that is never assigned is not equal to it.
        ''' </summary>
        Public ReadOnly Property MinDate() As Date
            Get
                Return DateSerial(1899, 12, 31)
            End Get
        End Property
        Public Property District() As String
            Get
                ' Trim, left-pad with zeros, then keep the first two characters. For example, "5"
                ' becomes "05" and " 7 " becomes "07", but "123" becomes "12", because the
                ' leftmost characters are the ones kept.
                Return _District.Trim.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _District = value.Trim.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property
        Public Property FiscalYear() As String
            Get
                ' Same rule as District: "4" becomes "04", and a three-character value loses its
                ' last character.
                Return _FiscalYear.Trim.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _FiscalYear = value.Trim.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property
        Public Property TNXLoNumber() As String
            Get
                ' Unlike District, a non-blank value is not trimmed before padding. "42" becomes
                ' "000042", " 42" becomes "000 42", and "1234567" is cut to "123456".
                If _TNXLoNumber.Trim = "" Then
                    Return "      "
                Else
                    Return _TNXLoNumber.PadLeft(6, "0").Substring(0, 6)
                End If
            End Get
            Set(ByVal value As String)
                ' Any value that is all spaces is stored as an empty string, so the getter's blank
                ' test works whether the caller passed "", "  " or six spaces.
                If value.Trim = "" Then
                    _TNXLoNumber = ""
                Else
                    _TNXLoNumber = value.PadLeft(6, "0").Substring(0, 6)
                End If
            End Set
        End Property
        Public Property TNXHiNumber() As String
            Get
                ' Mirrors TNXLoNumber. When both ends are blank the range is open, and the request
                ' carries twelve spaces for it.
                If _TNXHiNumber.Trim = "" Then
                    Return "      "
                Else
                    Return _TNXHiNumber.PadLeft(6, "0").Substring(0, 6)
                End If
            End Get
            Set(ByVal value As String)
                If value.Trim = "" Then
                    _TNXHiNumber = ""
                Else
                    _TNXHiNumber = value.PadLeft(6, "0").Substring(0, 6)
                End If
            End Set
        End Property
        Public Property BatchLoNumber() As String
            Get
                ' Four-wide version of the TNX rule: "7" becomes "0007", and blank becomes four
                ' spaces.
                If _BatchLoNumber.Trim = "" Then
                    Return "    "
                Else
                    Return _BatchLoNumber.PadLeft(4, "0").Substring(0, 4)
                End If
            End Get
            Set(ByVal value As String)
                If value.Trim = "" Then
                    _BatchLoNumber = ""
                Else
                    _BatchLoNumber = value.PadLeft(4, "0").Substring(0, 4)
                End If

            End Set
        End Property
        Public Property BatchHiNumber() As String
            Get
                ' Mirrors BatchLoNumber for the upper end of the range.
                If _BatchHiNumber.Trim = "" Then
                    Return "    "
                Else
                    Return _BatchHiNumber.PadLeft(4, "0").Substring(0, 4)
                End If
            End Get
            Set(ByVal value As String)
                If value.Trim = "" Then
                    _BatchHiNumber = ""
                Else
                    _BatchHiNumber = value.PadLeft(4, "0").Substring(0, 4)
                End If
            End Set
        End Property
        Public Property VendorLoNumber() As String
            Get
                ' Space(6) produces the same six blanks that the TNX getters write out literally.
                If _VendorLoNumber.Trim = "" Then
                    Return Space(6)
                Else
                    Return _VendorLoNumber.PadLeft(6, "0").Substring(0, 6)
                End If
            End Get
            Set(ByVal value As String)
                If value.Trim = "" Then
                    _VendorLoNumber = ""
                Else
                    _VendorLoNumber = value.PadLeft(6, "0").Substring(0, 6)
                End If
            End Set
        End Property
        Public Property VendorHiNumber() As String
            Get
                ' Mirrors VendorLoNumber for the upper end of the range.
                If _VendorHiNumber.Trim = "" Then
                    Return Space(6)
                Else
                    Return _VendorHiNumber.PadLeft(6, "0").Substring(0, 6)
                End If
            End Get
            Set(ByVal value As String)
                If value.Trim = "" Then
                    _VendorHiNumber = ""
                Else
                    _VendorHiNumber = value.PadLeft(6, "0").Substring(0, 6)
                End If
            End Set
        End Property
        Public Property VendorName() As String
            Get
                ' Left-aligned text field: padded with spaces on the right and cut to 30
                ' characters, so "ACME" takes 30 positions, "ACME" followed by 26 spaces.
                Return _VendorName.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal value As String)
                _VendorName = value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property
        Public Property Description() As String
            Get
                ' Same 30-character, right-padded rule as VendorName.
                Return _Description.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal value As String)
                _Description = value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property
        Public Property DateEnteredLo() As Date
            Get
                ' Date properties store the value unchanged; the blank-or-CCYYMMDD choice happens
                ' only in ToString.
                Return _DateEnteredLo
            End Get
            Set(ByVal value As Date)
                _DateEnteredLo = value
            End Set
        End Property
        Public Property DateEnteredHi() As Date
            Get
                Return _DateEnteredHi
            End Get
            Set(ByVal value As Date)
                _DateEnteredHi = value
            End Set
        End Property
        Public Property InvDateLo() As Date
            Get
                Return _InvDateLo
            End Get
            Set(ByVal value As Date)
                _InvDateLo = value
            End Set
        End Property
        Public Property InvDateHi() As Date
            Get
                Return _InvDateHi
            End Get
            Set(ByVal value As Date)
                _InvDateHi = value
            End Set
        End Property
        Public Property DatePaidLo() As Date
            Get
                Return _DatePaidLo
            End Get
            Set(ByVal value As Date)
                _DatePaidLo = value
            End Set
        End Property
        Public Property DatePaidHi() As Date
            Get
                Return _DatePaidHi
            End Get
            Set(ByVal value As Date)
                _DatePaidHi = value
            End Set
        End Property
        Public Property AuditDateLo() As Date
            Get
                Return _AuditDateLo
            End Get
            Set(ByVal value As Date)
                _AuditDateLo = value
            End Set
        End Property
        Public Property AuditDateHi() As Date
            Get
                Return _AuditDateHi
            End Get
            Set(ByVal value As Date)
                _AuditDateHi = value
            End Set
        End Property
        Public Property AuditID() As String
            Get
                ' Padded or cut to eight characters, and ToString writes it at that width.
                Return _AuditID.PadRight(8, " ").Substring(0, 8)
            End Get
            Set(ByVal value As String)
                _AuditID = value.PadRight(8, " ").Substring(0, 8)
            End Set
        End Property
        Public Property UnpaidOnlyFlag() As String
            Get
                ' One-character flag. An empty string becomes a single space, and a longer value
                ' keeps only its first character.
                Return _UnPaidOnlyFlag.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal value As String)
                _UnPaidOnlyFlag = value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property
        Public Property TransType() As String
            Get
                ' Same one-character rule as UnpaidOnlyFlag.
                Return _TransType.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal value As String)
                _TransType = value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property
        Public Property Filler() As String
            Get
                ' Always 35 characters, so any content assigned here is cut or padded to that
                ' width.
                Return _Filler.PadRight(35, " ").Substring(0, 35)
            End Get
            Set(ByVal value As String)
                _Filler = value.PadRight(35, " ").Substring(0, 35)
            End Set
        End Property
        Public Property PaymentDueLo() As Date
            Get
                ' Written after TransType and before Filler, not in declaration order; ToString,
                ' not the field order, fixes the layout of the request.
                Return _PaymentDueLo
            End Get
            Set(ByVal value As Date)
                _PaymentDueLo = value
            End Set
        End Property
        Public Property PaymentDueHi() As Date
            Get
                Return _PaymentDueHi
            End Get
            Set(ByVal value As Date)
                _PaymentDueHi = value
            End Set
        End Property

        ''' <summary>
        ''' Concatenates the fields in a fixed order the server parses by position. The widths add
        ''' to 221 characters when each date formats to eight: 96 for district through description,
        ''' 64 for the four date ranges, 10 for audit ID and the two flags, 16 for payment due and
        ''' 35 for filler. Moving or resizing any field shifts every later position in the request.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strB As New System.Text.StringBuilder(205)
            strB.Append(Me.District)
            strB.Append(Me.FiscalYear)
            strB.Append(Me.TNXLoNumber)
            strB.Append(Me.TNXHiNumber)
            strB.Append(Me.BatchLoNumber)
            strB.Append(Me.BatchHiNumber)
            strB.Append(Me.VendorLoNumber)
            strB.Append(Me.VendorHiNumber)
            strB.Append(Me.VendorName)
            strB.Append(Me.Description)
            ' Each date end is tested separately, so a range can be open at either end: a set Lo
            ' with a MinDate Hi yields eight digits followed by eight spaces.
            If Me.DateEnteredLo = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.DateEnteredLo))
            End If
            If Me.DateEnteredHi = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.DateEnteredHi))
            End If
            If Me.InvDateLo = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.InvDateLo))
            End If
            If Me.InvDateHi = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.InvDateHi))
            End If
            If Me.DatePaidLo = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.DatePaidLo))
            End If
            If Me.DatePaidHi = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.DatePaidHi))
            End If
            If Me.AuditDateLo = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.AuditDateLo))
            End If
            If Me.AuditDateHi = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.AuditDateHi))
            End If
            ' AuditID, UnpaidOnlyFlag and TransType sit between the audit date range and the
            ' payment-due range in the request, even though their properties are declared
            ' elsewhere.
            strB.Append(Me.AuditID)
            strB.Append(Me.UnpaidOnlyFlag)
            strB.Append(Me.TransType)
            If Me.PaymentDueLo = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.PaymentDueLo))
            End If
            If Me.PaymentDueHi = Me.MinDate Then
                strB.Append(Space(8))
            Else
                strB.Append(getCCYYMMDDStringFromDate(Me.PaymentDueHi))
            End If
            ' Filler closes the string. It is always present, so the request length does not
            ' depend on content.
            strB.Append(Me.Filler)

            Return strB.ToString

        End Function

        ''' <summary>
        ''' Key of a single item: district, fiscal year and low TNX number, ten characters in all.
        ''' For example, district "3", year "24" and TNX "15" give "0324000015". Search sends this
        ''' string for option "01".
        ''' </summary>
        Public Function HeaderString() As String
            Dim strB As New System.Text.StringBuilder

            strB.Append(District)
            strB.Append(FiscalYear)
            strB.Append(TNXLoNumber)

            Return strB.ToString

        End Function

    End Class

    ''' <summary>
    ''' One parsed search record. Every string backing field starts as "", so getters work on a
    ''' fresh object. The setters do not trim, so a value sliced from a reply keeps its spaces and
    ''' is only padded or cut to the field width.
    ''' </summary>
    Class RevCashSearchResults
        ' A simple class to hold the data from a single record returned
        ' from one of the rev cash search routines.

        Dim MyId As Integer = -1

        ' District Number 2 FORMAT (H2)
        Private _District As String = ""
        Public Property District() As String
            Get
                ' Zero-padded on the left and cut to two characters, with no trimming: a slice of
                ' " 3" stays " 3".
                Return _District.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _District = value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        ' Fiscal Year  2 FORMAT (H2)
        Private _FiscalYear As String = ""
        Public Property FiscalYear() As String
            Get
                Return _FiscalYear.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _FiscalYear = value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        ' TNX Number 6 FORMAT(H6)
        Private _ItemNo As String = ""
        ''' <summary>
        ''' Six-character item number, zero-padded on the left.
        ''' </summary>
        Public Property ItemNo() As String
            Get
                Return _ItemNo.PadLeft(6, "0").Substring(0, 6)
            End Get
            Set(ByVal value As String)
                _ItemNo = value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        ' Item Description 30 FORMAT (A30)
        Private _Desc As String = ""
        Public Property Desc() As String
            Get
                ' Thirty-character description. AddDataToResultsGrid trims its trailing spaces,
                ' while UpdateDataRow writes it padded.
                Return _Desc.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal value As String)
                _Desc = value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property

        ' Vendor Number 6 FORMAT (H6)
        Private _VendorNumber As String = ""
        Public Property VendorNumber() As String
            Get
                Return _VendorNumber.PadLeft(6, "0").Substring(0, 6)
            End Get
            Set(ByVal value As String)
                _VendorNumber = value.PadLeft(6, "0").Substring(0, 6)
            End Set
        End Property

        ' Vendor Address 2  FORMAT (H2)
        Private _VendorAddr As String = ""
        ''' <summary>
        ''' Vendor address code, two wide. The grid joins it to the vendor number as, for example,
        ''' "001234 - 01".
        ''' </summary>
        Public Property VendorAddr() As String
            Get
                Return _VendorAddr.PadLeft(2, "0").Substring(0, 2)
            End Get
            Set(ByVal value As String)
                _VendorAddr = value.PadLeft(2, "0").Substring(0, 2)
            End Set
        End Property

        ' vendor name 30  FORMAT (A30)
        Private _VendorName As String = ""
        Public Property VendorName() As String
            Get
                Return _VendorName.PadRight(30, " ").Substring(0, 30)
            End Get
            Set(ByVal value As String)
                _VendorName = value.PadRight(30, " ").Substring(0, 30)
            End Set
        End Property

        ' Batch Number 4 FORMAT (H4)
        Private _BatchNumber As String = ""
        Public Property BatchNumber() As String
            Get
                Return _BatchNumber.PadLeft(4, "0").Substring(0, 4)
            End Get
            Set(ByVal value As String)
                _BatchNumber = value.PadLeft(4, "0").Substring(0, 4)
            End Set
        End Property

        ' INV Date 8  FORMAT (C8)
        Private _InvoiceDate As Date = Date.MinValue
        ''' <summary>
        ''' Dates start as Date.MinValue. For DateEntered and DatePaid, the grid code uses a Year
        ''' &gt; 1 test to leave a cell empty when the reply never set the date.
        ''' </summary>
        Public Property InvoiceDate() As Date
            Get
                Return _InvoiceDate
            End Get
            Set(ByVal value As Date)
                _InvoiceDate = value
            End Set
        End Property

        ' Paid Date 8  FORMAT (C8)
        Private _DatePaid As Date = Date.MinValue
        Public Property DatePaid() As Date
            Get
                Return _DatePaid
            End Get
            Set(ByVal value As Date)
                _DatePaid = value
            End Set
        End Property

        ' warrant Number 8  FORMAT (H8)
        Private _WarrantNo As String = ""
        Public Property WarrantNo() As String
            Get
                ' Zero-padded to eight characters on the left. The grid trims only trailing
                ' spaces, so leading zeros are kept.
                Return _WarrantNo.PadLeft(8, "0").Substring(0, 8)
            End Get
            Set(ByVal value As String)
                _WarrantNo = value.PadLeft(8, "0").Substring(0, 8)
            End Set
        End Property

        ' Date Entered  8 FORMAT (C8)
        Private _DateEntered As Date = Date.MinValue
        Public Property DateEntered() As Date
            Get
                Return _DateEntered
            End Get
            Set(ByVal value As Date)
                _DateEntered = value
            End Set
        End Property

        ' Hold_Flag      1 FORMAT(L1)
        Private _HoldFlag As String = ""
        Public Property HoldFlag() As String
            Get
                Return _HoldFlag.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal value As String)
                _HoldFlag = value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        ' TNX Type Code    1  FORMAT(A1)
        Private _TransType As String = ""
        Public Property TransType() As String
            Get
                Return _TransType.PadRight(1, " ").Substring(0, 1)
            End Get
            Set(ByVal value As String)
                _TransType = value.PadRight(1, " ").Substring(0, 1)
            End Set
        End Property

        ' Audit ID  4  FORMAT(A4)
        Private _AuditID As String = ""
        Public Property AuditID() As String
            Get
                Return _AuditID.PadRight(4, " ").Substring(0, 4)
            End Get
            Set(ByVal value As String)
                _AuditID = value.PadRight(4, " ").Substring(0, 4)
            End Set
        End Property

        ' Audit Date 8   FORMAT(C8)
        Private _AuditDate As Date = Date.MinValue
        Public Property AuditDate() As Date
            Get
                Return _AuditDate
            End Get
            Set(ByVal value As Date)
                _AuditDate = value
            End Set
        End Property

        ' AUDIT TIME 8   FORMAT(H8)
        Private _AuditTime As String = ""
        Public Property AuditTime() As String
            Get
                ' Eight characters, zero-padded on the left. The grid shows it through
                ' FormatTimeString, not raw.
                Return _AuditTime.PadLeft(8, "0").Substring(0, 8)
            End Get
            Set(ByVal value As String)
                _AuditTime = value.PadLeft(8, "0").Substring(0, 8)
            End Set
        End Property

        ' Payment Due Date 8   FORMAT(C8)
        Private _PaymentDue As Date = Date.MinValue
        Public Property PaymentDue() As Date
            Get
                Return _PaymentDue
            End Get
            Set(ByVal value As Date)
                ' A zero date from the reply is stored as Nothing, which for a Date is
                ' Date.MinValue. The grid code's isZeroDate test then decides whether the cell
                ' stays empty.
                If isZeroDate(value) Then
                    _PaymentDue = Nothing
                Else
                    _PaymentDue = value
                End If
            End Set
        End Property

        Public Sub New()
            ' Both constructors write a line to the console for each record created, so a large
            ' search prints one line per result.
            System.Console.WriteLine("New RevCashSearchResults")
        End Sub

        Public Sub New(ByVal id As Integer)
            ' Records the array index, so a logged record can be matched to its _SearchData slot.
            MyId = id
            System.Console.WriteLine("New RevCashSearchResults " & id.ToString)
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Created lazily by SearchParms. Search's option "05" branch reads this field directly, so
    ''' SearchParms must have been read at least once before a list search; otherwise the field is
    ''' Nothing and the send fails into Search's Catch.
    ''' </summary>
    Dim _SearchParms As RevCashSearchParms

#Region " Properties "

    ''' <summary>
    ''' Writes every entry of ucRevCashSearchCriteria to the "GENERAL" settings under the key
    ''' "UCREVCASH" plus the entry's key. For example, key "Vendor" is saved as "UCREVCASHVendor".
    ''' When the list is Nothing, nothing is written.
    ''' </summary>
    Public Sub SaveSearchCriteria()
        Dim strName As String = ""
        Dim strValue As String = ""

        If Not ucRevCashSearchCriteria Is Nothing Then
            Dim AL As System.Collections.SortedList
            AL = ucRevCashSearchCriteria
            For intndx As Integer = 0 To AL.Count - 1
                strName = "UCREVCASH" & AL.GetKey(intndx).ToString
                strValue = AL.GetByIndex(intndx).ToString
                ' One update is queued per criterion, in the SortedList's key order, each with the
                ' same description text.
                QSSXDSProxy.AddSettingsUpdate("GENERAL", strName, strValue, "UCREVCASHPAYMENTS Search Criterion", False)
            Next intndx

            AL = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Inverse of SaveSearchCriteria: for each existing key, its value is replaced by the stored
    ''' setting, or by "" when none is stored. Keys are neither added nor removed, so only criteria
    ''' already present in the list are restored.
    ''' </summary>
    Public Sub GetSearchCriteria()
        Dim strName As String = ""
        Dim strValue As String = ""

        If Not ucRevCashSearchCriteria Is Nothing Then
            Dim AL As System.Collections.SortedList
            AL = ucRevCashSearchCriteria
            For intndx As Integer = 0 To AL.Count - 1
                strName = "UCREVCASH" & AL.GetKey(intndx).ToString
                strValue = QSSXDSProxy.SettingValue("GENERAL", strName, "")
                ' SetByIndex replaces the value without changing the key, so the index order used
                ' by the loop stays valid while the list is rewritten.
                AL.SetByIndex(intndx, strValue)
            Next intndx

            AL = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the shared form, creating a new one when none exists or the last one was disposed.
    ''' Callers therefore never receive a closed form, but any state on a disposed form is lost.
    ''' </summary>
    Public ReadOnly Property RevCashForm() As frmRevCash
        Get
            If _frmRevCash Is Nothing Then
                _frmRevCash = New frmRevCash
            ElseIf _frmRevCash.IsDisposed Then
                _frmRevCash = New frmRevCash
            End If
            Return _frmRevCash
        End Get
    End Property
    ''' <summary>
    ''' Shared, so every instance of this class reads and writes the same form through RevCashForm.
    ''' </summary>
    Friend Shared WithEvents _frmRevCash As frmRevCash
    ''' <summary>
    ''' Holds the parsed list results. Grid row N of _SearchData_DataSet is built from element N,
    ''' and UpdateDataRow relies on that.
    ''' </summary>
    Public _SearchData() As RevCashSearchResults
    Private _SearchData_DataSet As New DataSet
    Private _RevCashInfo_Dataset As New DataSet
    Public _RevCashHeaderData As RevCashHeaderRecord
    ''' <summary>
    ''' Outgoing side: AddRCRecord and UpdateRCRecord serialize _RevCashHeaderData and this array
    ''' from the RCData instance passed to them.
    ''' </summary>
    Public _RevCashDetailData() As RevCashDetailRecord
    Public _RevCashRCHeaderData As New RevCashRCHeaderRecord("")
    ''' <summary>
    ''' Incoming side for the "RC" type: ProcessRevCashRecord fills the RC header and this array,
    ''' and AddRevCashDetailDataToGrid builds the detail grid from it.
    ''' </summary>
    Public _RevCashRCDetailData() As RevCashRCDetailRecord
    Dim _Header() As RevCashHeaderRecord
    Dim _Detail() As RevCashDetailRecord
    ''' <summary>
    ''' The four flags drive the wait loops in the request methods. The reply handlers and
    ''' HandleTimeout clear them, which is what ends the waits.
    ''' </summary>
    Dim _IsSearching As Boolean = False
    Dim _IsUpdating As Boolean = False
    Dim _IsDeleting As Boolean = False
    ''' <summary>
    ''' Set True by ProcessRevCashAdd on status "03" or "05". AddRCRecord reads it after its wait
    ''' loop, then resets it.
    ''' </summary>
    Dim _AddSucceeded As Boolean
    Dim _IsProcessing As Boolean = False
    ''' <summary>
    ''' Update counterpart of _AddSucceeded, set by ProcessRevCashUpdate and read and reset by
    ''' UpdateRCRecord.
    ''' </summary>
    Dim _UpdateSucceeded As Boolean = False
    ''' <summary>
    ''' Count from the last list search or record fetch. AddRevCashDetailDataToGrid sets it back to
    ''' 0 after building its grid.
    ''' </summary>
    Dim _RecordCount As Integer = 0
    Dim _district_batch_type As String = " "
    Dim _WarrantNumbers As New Collection
    Public strWarrentNo As String
    ''' <summary>
    ''' Holds "00" while a delete is pending, "OK" after status "03", or the server text plus record
    ''' messages after status "04". Any other outcome, including a timeout, leaves "00", and
    ''' DeleteRC then returns False.
    ''' </summary>
    Dim _RCDeleteStatus As String
    ''' <summary>
    ''' Accumulates status and line messages from add and update replies. Each request method clears
    ''' it before sending and hands it back through InfoOut.
    ''' </summary>
    Dim _RCAddInformation As String = ""
    ''' <summary>
    ''' Set only when a reply record begins with six numeric characters; otherwise it keeps its
    ''' earlier value.
    ''' </summary>
    Dim _NewRCNo As String = ""
    Dim _VerifyMsg As String = ""

    ''' <summary>
    ''' Lazily creates the criteria object. Reading this property once is what makes the
    ''' _SearchParms field non-Nothing for Search.
    ''' </summary>
    Public ReadOnly Property SearchParms() As RevCashSearchParms
        Get
            If _SearchParms Is Nothing Then
                _SearchParms = New RevCashSearchParms
            End If
            Return _SearchParms
        End Get
    End Property

    ''' <summary>
    ''' The list-result DataSet. AddDataToResultsGrid replaces it with a new DataSet on each build
    ''' and sets it to Nothing if building fails, so readers must check for Nothing.
    ''' </summary>
    Public Property SearchDataAsDataset() As DataSet
        Get
            Return _SearchData_DataSet
        End Get
        Set(ByVal Value As DataSet)
            _SearchData_DataSet = Value
        End Set
    End Property

    ''' <summary>
    ''' The detail DataSet, replaced by AddRevCashDetailDataToGrid and set to Nothing on failure.
    ''' </summary>
    Public Property RevCashInfoAsDataset() As DataSet
        Get
            Return _RevCashInfo_Dataset
        End Get
        Set(ByVal Value As DataSet)
            _RevCashInfo_Dataset = Value
        End Set
    End Property

    Public ReadOnly Property RecordCount() As Integer
        Get
            Return _RecordCount
        End Get
    End Property

    Public ReadOnly Property district_batch_type() As String
        Get
            Return _district_batch_type
        End Get
    End Property

    Public ReadOnly Property NewRCNo() As String
        Get
            Return _NewRCNo
        End Get
    End Property

#End Region

#Region " Callback Handlers"

    ''' <summary>
    ''' Runs when the server does not answer. It detaches the search, progress, record, add, update
    ''' and delete reply handlers and then itself, because it cannot tell which request timed out.
    ''' Removing a handler that is not attached does nothing.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashSearch
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessRevCashSearch")
            RemoveHandler _SCB.NotifyProgress, AddressOf ProcessRevCashSearchProgress
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessRevCashSearch")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashRecord
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessRevCashRecord")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashAdd
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessRevCashAdd")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteRevCash
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessDeleteRevCash")
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashUpdate
            System.Console.WriteLine("HandleTimeout: RemoveHandler ProcessRevCashUpdate")
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        End Try
        Try
            ' Runs in its own Try, so the timeout handler is detached even if removing one of the
            ' reply handlers threw.
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            System.Console.WriteLine("HandleTimeout: RemoveHandler HandleTimeout")
        Catch ex As Exception
            System.Console.WriteLine(ex.Message)
        End Try
        ' Clearing these flags ends the wait loops in Search, AddRCRecord, UpdateRCRecord and
        ' DeleteRC, so those calls return after a timeout.
        _IsSearching = False
        _IsProcessing = False
        _IsUpdating = False
        _IsDeleting = False
        System.Console.WriteLine("HandleTimeout: _IsSearching = False")
        System.Console.WriteLine("HandleTimeout: _IsProcessing = False")
        System.Console.WriteLine("HandleTimeout: _IsUpdating = False")
        _mainForm.DisplayStatus("Server timed out", "", False, False)
        UpdateSearchStatus()
    End Sub

    Private Sub ProcessRevCashSearchProgress(ByVal sender As Object, ByVal progress As MySocketCallBack.SearchProgressReport)
        Try
            ' Errors are swallowed, so a failure to show progress never interrupts receiving the
            ' reply.
            _mainForm.DisplayStatus(progress.ToString, "", False, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Handles the reply to a list search. It acts only when the header's application, module,
    ''' task, command and option equal "GLD.AP.GENERAL.11.05", because the same
    ''' NotifyReceiveComplete event carries replies for other requests. Each record is sliced by
    ''' 1-based position into a RevCashSearchResults, and the set is then handed to
    ''' AddDataToResultsGrid.
    ''' </summary>
    Private Sub ProcessRevCashSearch(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim RC_SEARCH_RESULTS As String = "GLD.AP.GENERAL.11.05"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = RC_SEARCH_RESULTS Then
            If MH.strCmd = C_CMD_RC And MH.strOption = C_OPTION_SEARCH Then
                ' Handlers are detached before parsing, so a later reply cannot run this code
                ' again while it is still working.
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashSearch
                System.Console.WriteLine("ProcessRevCashSearch: RemoveHandler ProcessRevCashSearch")
                RemoveHandler _SCB.NotifyProgress, AddressOf ProcessRevCashSearchProgress
                System.Console.WriteLine("ProcessRevCashSearch: RemoveHandler ProcessRevCashSearch")
                RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                System.Console.WriteLine("ProcessRevCashSearch: RemoveHandler HandleTimeout")
                ' _IsProcessing is raised before _IsSearching is cleared. Search waits on
                ' _IsSearching and then on _IsProcessing, so it keeps waiting through the parsing
                ' below.
                _IsProcessing = True
                _IsSearching = False
                System.Console.WriteLine("ProcessRevCashSearch: _IsProcessing = True")
                System.Console.WriteLine("ProcessRevCashSearch: _IsSearching = False")
                UpdateSearchStatus()
                Dim recs() As String = _SCB.Records
                Dim RecCount As Integer = 0
                Dim RecSize As Integer
                Dim mRecords() As String
                _RecordCount = 0
                ' An empty first slot in the cached records means the server returned no matches.
                ' _IsProcessing is cleared here so Search's second wait loop ends.
                If recs(LBound(recs)) Is Nothing Then
                    _mainForm.DisplayStatus("No records found", "", False, False)
                    System.Console.WriteLine("No records found...")
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessRevCashSearch: _IsProcessing = False")
                    UpdateSearchStatus()
                    Exit Sub
                Else
                    If IsNumeric(MH.strRec_Size) Then
                        RecSize = CInt(MH.strRec_Size)
                    Else
                        ' The size from the header is used when it is numeric; otherwise a fixed
                        ' fallback size is used to split the records.
                        RecSize = 186
                    End If
                    ' SplitRecords is given the cached reply records and the record size, and its
                    ' result sets how large _SearchData, _Detail and _Header are made.
                    mRecords = SplitRecords(recs, RecSize)
                    ReDim _SearchData(mRecords.Length - 1)
                    ReDim _Detail(mRecords.Length - 1)
                    ReDim _Header(mRecords.Length - 1)

                    _RecordCount = mRecords.Length
                    _mainForm.DisplayStatus("Received " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString, "", False, False)
                    ' this step is important because the server
                    ' does not try to put these in any order.
                    Array.Sort(mRecords)
                    ' DoEvents here and inside the loop keeps the window repainting the status
                    ' text while a long list is parsed.
                    Application.DoEvents()
                    Dim X As Integer
                    For X = 0 To mRecords.Length - 1
                        _mainForm.DisplayStatus("Processing " & (X + 1).ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString, "", False, False)
                        Application.DoEvents()
                        _SearchData(X) = New RevCashSearchResults(X)
                        ' Record layout by 1-based position: 1–2 district, 3–4 year, 5–10 item,
                        ' 11–18 entered, 19–26 paid, 27–34 warrant, 35–42 invoice date, 43–72
                        ' description, 73–78 vendor, 79–82 batch, 83–84 address, 85–114 name, 115
                        ' hold, 116 type, 117–120 audit ID, 121–128 audit date, 129–136 audit
                        ' time, 137–144 payment due.
                        _SearchData(X).District = Mid(mRecords(X), 1, 2)
                        _SearchData(X).FiscalYear = Mid(mRecords(X), 3, 2)
                        _SearchData(X).ItemNo = Mid(mRecords(X), 5, 6)
                        _SearchData(X).DateEntered = getDateFromCCYYMMDDString(Mid(mRecords(X), 11, 8))
                        _SearchData(X).DatePaid = getDateFromCCYYMMDDString(Mid(mRecords(X), 19, 8))
                        _SearchData(X).WarrantNo = Mid(mRecords(X), 27, 8)
                        _SearchData(X).InvoiceDate = getDateFromCCYYMMDDString(Mid(mRecords(X), 35, 8))
                        _SearchData(X).Desc = Mid(mRecords(X), 43, 30)
                        _SearchData(X).VendorNumber = Mid(mRecords(X), 73, 6)
                        _SearchData(X).BatchNumber = Mid(mRecords(X), 79, 4)
                        _SearchData(X).VendorAddr = Mid(mRecords(X), 83, 2)
                        _SearchData(X).VendorName = Mid(mRecords(X), 85, 30)
                        _SearchData(X).HoldFlag = Mid(mRecords(X), 115, 1)
                        _SearchData(X).TransType = Mid(mRecords(X), 116, 1)
                        _SearchData(X).AuditID = Mid(mRecords(X), 117, 4)
                        _SearchData(X).AuditDate = getDateFromCCYYMMDDString(Mid(mRecords(X), 121, 8))
                        _SearchData(X).AuditTime = Mid(mRecords(X), 129, 8)
                        _SearchData(X).PaymentDue = getDateFromCCYYMMDDString(Mid(mRecords(X), 137, 8))
                        ' Stopping leaves the remaining _SearchData slots as Nothing, and only at
                        ' the end of the array. The grid builder skips them without shifting the
                        ' earlier rows.
                        If __StopSearching Then
                            Exit For
                        End If
                        Application.DoEvents()
                    Next X

                    ' Builds the grid DataSet from _SearchData. It must run before _IsProcessing
                    ' is cleared, so that Search returns with the DataSet already built.
                    AddDataToResultsGrid()

                    System.Console.WriteLine("ProcessRevCashSearch: Processing complete...")
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessRevCashSearch: _IsProcessing = False")
                    UpdateSearchStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the reply to a single-item request. The first reply record is the header and every
    ''' later record is a detail line, so detail N sits at array index N-1. For example, four
    ''' records give one header, three details at indices 0–2, and _RecordCount 3.
    ''' </summary>
    Private Sub ProcessRevCashRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim RC_RECORD As String = "GLD.AP.GENERAL.11.01"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = RC_RECORD Then
            If MH.strCmd = C_CMD_RC And MH.strOption = C_OPTION_RECORD Then
                ' GetTnxType returns "RC", so the RC branches below are the ones taken.
                Dim tnxType As String = GetTnxType()
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashRecord
                    System.Console.WriteLine("ProcessRevCashRecord: RemoveHandler ProcessRevCashRecord")
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    System.Console.WriteLine("ProcessRevCashRecord: RemoveHandler HandleTimeout")
                    _IsProcessing = True
                    _IsSearching = False
                    System.Console.WriteLine("ProcessRevCashRecord: _IsProcessing = True")
                    System.Console.WriteLine("ProcessRevCashRecord: _IsSearching = False")
                    UpdateSearchStatus()
                    Dim RecSize As Integer
                    If tnxType = "RC" Then
                        ' Header and details are split with the REV_CASH size for the proxy's
                        ' server data type, so the header record must have that same width.
                        RecSize = TELTANORSystem.Databases.GLDSYS.REV_CASH.GetSize(_MySocketProxy.ServerDataType)
                    Else
                        RecSize = TELTANORSystem.Databases.GLDSYS.REV_CASH.GetSize(_MySocketProxy.ServerDataType)
                    End If

                    Dim mRecords() As String = SplitRecords(_SCB.Records, RecSize)
                    If tnxType = "RC" Then
                        ' ReDim to Length-2 leaves room for every record except the header. A
                        ' reply holding only a header gives ReDim(-1), an empty array.
                        ReDim _RevCashRCDetailData(mRecords.Length - 2)
                    Else
                        ReDim _RevCashDetailData(mRecords.Length - 2)
                    End If
                    _RecordCount = mRecords.Length - 1
                    _mainForm.DisplayStatus("Received " & _RecordCount.ToString & " detail record" & IIf(_RecordCount = 1, "", "s").ToString, "", False, False)
                    Application.DoEvents()
                    For X As Integer = LBound(mRecords) To UBound(mRecords)
                        If X = LBound(mRecords) Then
                            If tnxType = "RC" Then
                                _RevCashRCHeaderData = New RevCashRCHeaderRecord("")
                                ' The header is parsed with FromString on the freshly constructed
                                ' record, and the result replaces the record's field.
                                _RevCashRCHeaderData.RevCashRCHeader = _RevCashRCHeaderData.RevCashRCHeader.FromString(mRecords(X).ToString, _MySocketProxy.ServerDataType)
                            Else
                                _RevCashHeaderData = New RevCashHeaderRecord("")
                                _RevCashHeaderData.RevCashHeader = _RevCashHeaderData.RevCashHeader.FromString(mRecords(X).ToString, _MySocketProxy.ServerDataType)
                            End If
                        Else
                            _mainForm.DisplayStatus("Processing " & X.ToString & " of " & _RecordCount.ToString & " record" & IIf(_RecordCount = 1, "", "s").ToString, "", False, False)
                            Application.DoEvents()
                            If tnxType = "RC" Then
                                _RevCashRCDetailData(X - 1) = New RevCashRCDetailRecord("")
                                _RevCashRCDetailData(X - 1).RevCashRCDetail = _RevCashRCDetailData(X - 1).RevCashRCDetail.FromString(mRecords(X).ToString, _MySocketProxy.ServerDataType)
                            Else
                                _RevCashDetailData(X - 1) = New RevCashDetailRecord("")
                                _RevCashDetailData(X - 1).RevCashDetail = _RevCashDetailData(X - 1).RevCashDetail.FromString(mRecords(X).ToString, _MySocketProxy.ServerDataType)
                            End If
                        End If
                    Next X
                    ' The form's TnxType and TransType are set before the detail grid is built.
                    RevCashForm.TnxType = tnxType
                    RevCashForm.TransType = _RevCashRCHeaderData.RevCashRCHeader.TransType


                    ' Builds the detail DataSet from _RevCashRCDetailData, which was filled above.
                    AddRevCashDetailDataToGrid()
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessRevCashRecord: _IsProcessing = False")
                Catch ex As Exception
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessRevCashRecord: _IsProcessing = False ex")
                    'RETAGS22000
                    System.Console.WriteLine(ex.Message)
                Finally
                    ' Both flags are cleared whatever happened, so Search's wait loops always end
                    ' once this handler has matched a reply.
                    _IsSearching = False
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessRevCashRecord: _IsSearching = False Finally")
                    System.Console.WriteLine("ProcessRevCashRecord: _IsProcessing = False Finally")
                    UpdateSearchStatus()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _SearchData_DataSet as a new DataSet with one table, one row per non-Nothing
    ''' _SearchData entry and the columns in a fixed order. If _SearchData is Nothing, or a column
    ''' setup fails, the outer Catch leaves the DataSet as Nothing.
    ''' </summary>
    Friend Sub AddDataToResultsGrid()

        ' Setup table with data from all records received from server in SearchData array
        Dim _data_table As New DataTable
        Try
            Dim _data_row As DataRow
            Dim column As DataColumn
            _SearchData_DataSet = New DataSet

            ' Setup Table Columns
            column = New DataColumn
            column.ColumnName = "colFY"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colItemNo"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colDesc"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colVendor"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colVendorName"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colBatch"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colInvoiceDate"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colDateEntered"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colDatePaid"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colWarrantNo"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colHoldFlag"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colAuditID"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colAuditDate"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colAuditTime"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colTransType"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colPaymentDue"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            ' Each row has its own Try, so a record that fails to convert is left as a blank row.
            ' The rows after it still line up with the _SearchData indices that UpdateDataRow
            ' uses.
            For Rec As Integer = 0 To _SearchData.Length - 1
                ' Entries that are Nothing appear only after an early stop in
                ' ProcessRevCashSearch, at the end of the array, so skipping them keeps the
                ' earlier rows at their indices.
                If Not _SearchData(Rec) Is Nothing AndAlso Not _SearchData(Rec).ItemNo Is Nothing Then
                    Try
                        _data_row = _data_table.NewRow

                        _data_row("colFY") = _SearchData(Rec).FiscalYear
                        _data_row("colItemNo") = _SearchData(Rec).ItemNo
                        _data_row("colDesc") = _SearchData(Rec).Desc.TrimEnd
                        ' Vendor number and address are joined into one cell, for example "001234
                        ' - 01".
                        _data_row("colVendor") = _SearchData(Rec).VendorNumber & " - " & _SearchData(Rec).VendorAddr
                        _data_row("colVendorName") = _SearchData(Rec).VendorName.TrimEnd
                        _data_row("colBatch") = _SearchData(Rec).BatchNumber
                        ' A date cell is filled only when the date passes IsDate and is not zero;
                        ' otherwise the cell stays DBNull and shows empty.
                        If IsDate(_SearchData(Rec).InvoiceDate) AndAlso Not isZeroDate(_SearchData(Rec).InvoiceDate) Then _data_row("colInvoiceDate") = FormatTELTANORDateString(_SearchData(Rec).InvoiceDate)
                        If IsDate(_SearchData(Rec).DateEntered) AndAlso Not isZeroDate(_SearchData(Rec).DateEntered) Then
                            ' The Year > 1 test also rejects Date.MinValue, which
                            ' RevCashSearchResults uses as its unset value.
                            If _SearchData(Rec).DateEntered.Year > 1 Then
                                _data_row("colDateEntered") = FormatTELTANORDateString(_SearchData(Rec).DateEntered)
                            End If
                        End If
                        If IsDate(_SearchData(Rec).DatePaid) AndAlso Not isZeroDate(_SearchData(Rec).DatePaid) Then
                            If _SearchData(Rec).DatePaid.Year > 1 Then
                                _data_row("colDatePaid") = FormatTELTANORDateString(_SearchData(Rec).DatePaid)
                            End If
                        End If
                        ' WarrantNo, Desc, VendorName and AuditID have their trailing pad spaces
                        ' trimmed for display.
                        _data_row("colWarrantNo") = _SearchData(Rec).WarrantNo.TrimEnd
                        _data_row("colHoldFlag") = _SearchData(Rec).HoldFlag
                        _data_row("colAuditID") = _SearchData(Rec).AuditID.TrimEnd
                        If IsDate(_SearchData(Rec).AuditDate) AndAlso Not isZeroDate(_SearchData(Rec).AuditDate) Then _data_row("colAuditDate") = FormatTELTANORDateString(_SearchData(Rec).AuditDate)
                        _data_row("colAuditTime") = FormatTimeString(_SearchData(Rec).AuditTime)
                        _data_row("colTransType") = _SearchData(Rec).TransType
                        If IsDate(_SearchData(Rec).PaymentDue) AndAlso Not isZeroDate(_SearchData(Rec).PaymentDue) Then _data_row("colPaymentDue") = FormatTELTANORDateString(_SearchData(Rec).PaymentDue)

                        _data_table.Rows.Add(_data_row)
                    Catch ex As Exception
                        System.Console.WriteLine("Problems loading rc payment row " & Rec.ToString & ": " & ex.Message)
                        _data_table.Rows.Add(_data_table.NewRow)
                    End Try
                End If
            Next Rec

            ' AcceptChanges marks every row as unchanged, so the new table starts with no pending
            ' edits.
            _data_table.AcceptChanges()

            _SearchData_DataSet.Tables.Add(_data_table)

        Catch
            ' The bare Catch reports through the VB Err object, then clears the DataSet to signal
            ' the failure.
            System.Console.WriteLine("Problems loading rc payment dataset!!! err.desc " & Err.Description)
            _SearchData_DataSet = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns "" for a blank or non-numeric number and otherwise asks the server for the vendor
    ''' record. A number shorter than six digits is zero-padded first, so "42" is looked up as
    ''' "000042". Lookup errors are logged and also give "".
    ''' </summary>
    Private Function GetVendorName(ByVal VendorNumber As String) As String

        Dim strName As String = ""
        Dim v_record As VendorRecord

        If BlankStringValue(VendorNumber) Then
            strName = ""
        Else
            If IsNumeric(VendorNumber) Then
                If VendorNumber.Length < 6 Then VendorNumber = VendorNumber.PadLeft(6, "0"c)
                Try
                    Dim gvrp As New GetVendorRecordParms(UserDiNo, VendorNumber)
                    ' The lookup uses the current user's district (UserDiNo) together with the
                    ' padded number.
                    v_record = GetVendorRecord(_MySocketProxy, gvrp)

                    If (Not v_record Is Nothing) Then
                        ' v_record is checked for Nothing first, and only then is its Value read
                        ' for the name.
                        strName = v_record.Value.Name
                    Else
                        strName = ""
                    End If
                Catch ex As Exception
                    System.Console.WriteLine("GetVendorName error " & ex.Message)
                    strName = ""
                End Try
            Else
                strName = ""
            End If
        End If


        Return strName

    End Function

    Protected Friend Sub Search(ByRef SearchSocket As TELTANORSocketProxy, ByVal strCommand As String, ByVal strOption As String)
        ' Main search handler for Rev Cash Payments
        System.Console.WriteLine("Search")
        Dim strSearchString As String = " "
        Dim FullCallText As String = "RevCashInfo.Search GLD.AP.GENERAL." & strCommand & "." & strOption & ".00"
        ' __ServerCallInProgress allows one server call at a time. With DontWaitForServer set, or
        ' when this instance's own call is the one running, the request is dropped; otherwise the
        ' message loop runs until the other call clears the flag.
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing OrElse _IsUpdating OrElse _IsDeleting Then
                Exit Sub
            End If
            ServerCallInProgressLogger(FullCallText & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(FullCallText & " is OK to continue", False, True)
        End If
        ' The gate is taken before the handlers are attached, so no other call can start sending
        ' while this request is set up.
        __ServerCallInProgress = True
        ServerCallInProgressLogger(FullCallText, True, False)

        ' Record caching is switched on and the cache cleared, so the handler sees only records
        ' from this request's reply.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        Dim tnxType As String = GetTnxType()

        Try
            If strOption = C_OPTION_SEARCH Then
                ' The full fixed-width criteria string, 221 characters, is sent for the list
                ' search.
                strSearchString = _SearchParms.ToString
                ' Add the handler to fill the datagrid

                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashSearch
                System.Console.WriteLine("Search: AddHandler ProcessRevCashSearch")

                AddHandler _SCB.NotifyProgress, AddressOf ProcessRevCashSearchProgress
                System.Console.WriteLine("Search: AddHandler ProcessRevCashSearch")

                ' And clear the arrays to receive the record(s)
                _SearchData = Nothing
            ElseIf strOption = C_OPTION_RECORD Then
                ' in this case the command for search came from a click on
                ' a line item in the search data grid.
                strSearchString = SearchParms.HeaderString
                AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashRecord
                System.Console.WriteLine("Search: AddHandler ProcessRevCashRecord")

                _RevCashHeaderData = Nothing
                _RevCashDetailData = Nothing
            End If
            ' HandleTimeout is attached for every option, and it clears all four flags when the
            ' server does not answer.
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            System.Console.WriteLine("Search: AddHandler HandleTimeout")

            ' Set before the send, so a reply that arrives during SendCommand still finds
            ' _IsSearching True and then clears it.
            _IsSearching = True
            System.Console.WriteLine("Search: _IsSearching = True")
            UpdateSearchStatus()
            ' Task GLD/AP/GENERAL with command "11", the chosen option, sub-option "00" and flag
            ' "Y", with the search string as the data.
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                        New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), strCommand, strOption, "00", "Y", strSearchString))

        Catch ex As Exception
            ' On a send failure the handlers attached above are detached, the flags cleared and
            ' the gate released, so the wait loops below fall straight through.
            _IsSearching = False
            _IsProcessing = False
            If strOption = C_OPTION_SEARCH Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashSearch
                RemoveHandler _SCB.NotifyProgress, AddressOf ProcessRevCashSearchProgress
            ElseIf strOption = C_OPTION_RECORD Then
                RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashRecord
            End If
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            __ServerCallInProgress = False
            ServerCallInProgressLogger(FullCallText, False, False)
            System.Console.WriteLine("Search strOption = " & strOption & " ex[" & ex.Message & "]: _IsSearching = False, _IsProcessing = False; RemoveHandler ProcessRevCashSearch, ProcessRevCashRecord, HandleTimeout")
        Finally
            UpdateSearchStatus()
        End Try
        ' These loops make the call synchronous for its caller: they keep pumping messages until a
        ' reply handler or HandleTimeout clears the flag.
        While _IsSearching
            Application.DoEvents()
        End While
        While _IsProcessing
            Application.DoEvents()
        End While
        UpdateSearchStatus()
        ' The gate is released only after both waits end, so a new call cannot start while the
        ' reply is still being parsed.
        __ServerCallInProgress = False
        ServerCallInProgressLogger(FullCallText, False, False)

    End Sub
    ''' <summary>
    ''' Rebuilds _RevCashInfo_Dataset from _RevCashRCDetailData, one row per detail whose No is not
    ''' Nothing. Columns the code never fills, such as the lookup, net payment and budget columns,
    ''' stay DBNull. Any error leaves the DataSet as Nothing. strWarrentNo is reset to "" on every
    ''' call.
    ''' </summary>
    Protected Friend Sub AddRevCashDetailDataToGrid()

        Dim _data_table As New DataTable
        Try
            strWarrentNo = ""
            _RevCashInfo_Dataset = New DataSet

            ' Setup Table Columns
            Dim _data_row As DataRow
            Dim column As DataColumn

            column = New DataColumn
            column.ColumnName = "colAcctLookup"
            ' One-character lookup columns. Their MaxLength rejects a longer value if one is ever
            ' assigned.
            column.MaxLength = 1
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colAcctNumber"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colVendorLookup"
            column.MaxLength = 1
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colVendorNumber"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colVendorName"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colPayment"
            column.DataType = System.Type.GetType("System.Decimal")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colCheckNo"
            column.MaxLength = 8
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colTransDate"
            column.DataType = System.Type.GetType("System.DateTime")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "col1099"
            ' No DataType is set, so this column takes DataColumn's default type, String.
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colDiscount"
            column.DataType = System.Type.GetType("System.Boolean")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colNetPayment"
            column.DataType = System.Type.GetType("System.Decimal")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colBdgBal"
            column.DataType = System.Type.GetType("System.Decimal")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colOverdrawnAmt"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colRemainBal"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colFundStatus"
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "colFY"
            column.MaxLength = 2
            column.DataType = System.Type.GetType("System.String")
            _data_table.Columns.Add(column)

            ' Prepares the form's account control before the loop formats each detail's account
            ' class through GetFormattedAccountNumber.
            SetUpAccountClass(RevCashForm.qacAccount, objDistrict, True)

            _WarrantNumbers.Clear()
            If Not _RevCashRCDetailData Is Nothing Then
                Dim GLAcct As String = ""
                ' Populate it with current data
                For Rec As Integer = 0 To UBound(_RevCashRCDetailData)
                    If Not _RevCashRCDetailData(Rec).RevCashRCDetail.No Is Nothing Then
                        _data_row = _data_table.NewRow

                        _data_row("colFY") = _RevCashRCDetailData(Rec).RevCashRCDetail.RefYear
                        ' Need to fix GL Account for display
                        GLAcct = RevCashForm.GetFormattedAccountNumber(_RevCashRCDetailData(Rec).RevCashRCDetail.Acctclass)
                        _data_row("colAcctNumber") = GLAcct

                        System.Console.WriteLine("acct=" & GLAcct)

                        ' The all-zero vendor number is treated as "no vendor" and shown as an
                        ' empty cell.
                        If _RevCashRCDetailData(Rec).RevCashRCDetail.Vendor = "000000" Then
                            _data_row("colVendorNumber") = ""
                        Else
                            _data_row("colVendorNumber") = _RevCashRCDetailData(Rec).RevCashRCDetail.Vendor
                        End If
                        _data_row("colVendorName") = _RevCashRCDetailData(Rec).RevCashRCDetail.VendorDesc
                        ' The amount is converted with CDec and formatted with group separators
                        ' and two decimals, so 1234.5 becomes "1,234.50" and 0 becomes "0.00".
                        _data_row("colPayment") = String.Format("{0:###,###,##0.00}", CDec(_RevCashRCDetailData(Rec).RevCashRCDetail.Amount))
                        _data_row("colCheckNo") = _RevCashRCDetailData(Rec).RevCashRCDetail.CheckNo
                        ' The transaction date is written only when it is not a zero date, so a
                        ' zero date shows as an empty cell.
                        If Not isZeroDate(_RevCashRCDetailData(Rec).RevCashRCDetail.TransDate) Then _data_row("colTransDate") = FormatTELTANORDateString(_RevCashRCDetailData(Rec).RevCashRCDetail.TransDate)

                        Select Case _RevCashRCDetailData(Rec).RevCashRCDetail.Rfu
                            Case "Y", "1"
                            Case "2"
                            Case Else
                        End Select
                        ' A 1099 flag value that cannot be stored is ignored, so the rest of the
                        ' row is still added.
                        Try
                            _data_row("col1099") = _RevCashRCDetailData(Rec).RevCashRCDetail.Rc1099Flag
                        Catch ex As Exception
                        End Try

                        ' Discount starts unchecked and the three status text columns start empty
                        ' for every row.
                        _data_row("colDiscount") = False
                        _data_row("colOverdrawnAmt") = ""
                        _data_row("colRemainBal") = ""
                        _data_row("colFundStatus") = ""

                        _data_table.Rows.Add(_data_row)
                    End If
                Next Rec
            End If
            ' The detail grid build ends with _RecordCount at 0, whatever the record fetch had
            ' set.
            _RecordCount = 0
            _data_table.AcceptChanges()

            _RevCashInfo_Dataset.Tables.Add(_data_table)

        Catch ex As Exception
            System.Console.WriteLine("Error loading rc payment detail dataset!!! " & ex.Message)
            _RevCashInfo_Dataset = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Command code "11", the value every request in this class sends.
    ''' </summary>
    Protected Friend Function GetTypeCmd() As String
        Return C_CMD_RC
    End Function
    ''' <summary>
    ''' Returns the constant "RC", so every caller in this class takes its "RC" branch.
    ''' </summary>
    Protected Friend Function GetTnxType() As String
        Return "RC"
    End Function
    ''' <summary>
    ''' Deletes one item and returns True only when the reply status is "03", which sets the status
    ''' text to "OK". strInfoOut receives the status text: "OK", the server's error text with
    ''' messages, or "00" when no matching reply was processed, as after a timeout or a failed send.
    ''' </summary>
    Protected Friend Function DeleteRC(ByRef SearchSocket As TELTANORSocketProxy, ByVal Yr As String, ByVal RCNumber As String, ByRef strInfoOut As String) As Boolean

        ' The year is trimmed and passed to GetFixedLengthString for two characters padded with
        ' "0", and the key becomes the user's district, then the year, then RCNumber exactly as
        ' given.
        Yr = GetFixedLengthString(Trim(Yr), 2, "0"c, False)
        Dim SearchString As String = UserDiNo & Yr & RCNumber
        Const FullCallText As String = "RevCashInfo.DeleteRC GLD.AP.GENERAL." & C_CMD_RC & "." & C_OPTION_DELETE & ".00"
        If __ServerCallInProgress Then

            ' Same gate as Search: when the wait is not allowed, the call returns False without
            ' sending.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing OrElse _IsUpdating OrElse _IsDeleting Then
                Return False
            End If
            ServerCallInProgressLogger(FullCallText & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(FullCallText & " is OK to continue", False, True)

        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(FullCallText, True, False)

        ' "00" marks the delete as pending. Only ProcessDeleteRevCash replaces it, so it remains
        ' if no reply is handled.
        _RCDeleteStatus = "00"
        _IsDeleting = True
        ' The handlers are attached before the send, so a fast reply is not missed.
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteRevCash
        System.Console.WriteLine("DeleteRC: AddHandler ProcessDeleteRevCash")
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        System.Console.WriteLine("DeleteRC: AddHandler HandleTimeout")
        Try
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                    New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_DELETE, "00", "Y", SearchString))
        Catch ex As Exception
            ' On a send failure, the handlers are detached and _IsDeleting is cleared so the loops
            ' below end at once, leaving the status at "00".
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteRevCash
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsDeleting = False
            System.Console.WriteLine("DeleteRC: _IsDeleting = False ex:" & ex.Message)
        End Try
        ' Waits for the reply or a timeout, then for any processing flag still set.
        While _IsDeleting
            Application.DoEvents()
        End While
        While _IsProcessing
            Application.DoEvents()
        End While
        __ServerCallInProgress = False
        ServerCallInProgressLogger(FullCallText, False, False)
        strInfoOut = _RCDeleteStatus
        ' Cleared after copying, so the next delete starts from a fresh status.
        _RCDeleteStatus = ""
        Return strInfoOut = "OK"
    End Function
    ''' <summary>
    ''' Matches only the "GLD.AP.GENERAL.11.04" reply. Status "03" means the delete succeeded, with
    ''' informational text only. Status "04" builds the failure text from strInfo plus the text of
    ''' each reply record. Any other status leaves the pending "00" in place.
    ''' </summary>
    Private Sub ProcessDeleteRevCash(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim RC_DELETE_RESULTS As String = "GLD.AP.GENERAL.11.04"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = RC_DELETE_RESULTS Then
            If MH.strCmd = C_CMD_RC And MH.strOption = C_OPTION_DELETE Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessDeleteRevCash
                    System.Console.WriteLine("ProcessDeleteRevCash: RemoveHandler ProcessDeleteRevCash")
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    System.Console.WriteLine("ProcessDeleteRevCash: RemoveHandler HandleTimeout")
                    _IsProcessing = True
                    _IsDeleting = False
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsProcessing = True")
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsDeleting = False")

                    Dim RecSize As Integer
                    Dim mRecords() As String
                    Select Case MH.strStatus
                        Case C_OPTION_CHANGE
                            _RCDeleteStatus = "OK"
                            ' return string is informational only and has no return fields.

                            System.Console.WriteLine("ProcessDeleteRevCash status 03: " & strInfo)

                        Case C_OPTION_DELETE
                            ' if strStatus "04" then record holds 1 line of 200 blanks plus any warning
                            RecSize = CInt(Val(MH.strRec_Size))
                            mRecords = SplitRecords(_SCB.Records, RecSize)
                            _RCDeleteStatus = strInfo
                            System.Console.WriteLine("ProcessDeleteRevCash status 04: " & strInfo)

                            If mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                For X As Integer = 0 To mRecords.Length - 1
                                    ' Null characters are turned into spaces first, so Trim
                                    ' removes them along with the pad spaces.
                                    mRecords(X) = Replace(mRecords(X), ControlChars.NullChar, " ", 1, -1, CompareMethod.Binary)
                                    ' The first six characters of each record are skipped, and the
                                    ' rest is appended after ": ". For example, strInfo "ERR" with
                                    ' two records gives "ERR: first text: second text".
                                    _RCDeleteStatus += ": " & Trim(Mid$(mRecords(X), 7))
                                Next X
                            End If
                    End Select

                Catch ex As Exception
                    _IsDeleting = False
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsProcessing = False ex")
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsDeleting = False ex")
                    System.Console.WriteLine(ex.Message)
                Finally
                    ' Both flags are cleared in Finally, so DeleteRC's waits end even if parsing
                    ' throws.
                    _IsDeleting = False
                    _IsProcessing = False
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsDeleting = False Finally")
                    System.Console.WriteLine("ProcessDeleteRevCash: _IsProcessing = False Finally")
                End Try
            End If
        End If
    End Sub

    ' RETAGS24132 allows this method to be executed multiple times until RC number is unique
    Protected Friend Function AddRCRecord(ByVal RCData As RCPYMTInfo, _
                                          ByRef SearchSocket As TELTANORSocketProxy, ByRef InfoOut As String, _
                                          ByRef IsOverride As Boolean) As Boolean

        ' Sends one add as three stages: the header with an override flag, then the detail records
        ' in chunks, then "Done". ProcessRevCashAdd handles the single reply. The function returns
        ' True when that reply was status "03" or "05"; InfoOut receives the collected messages.
        System.Console.WriteLine("AddRCRecord")
        Dim strSearchString As String = " "
        Const FullCallText As String = "RevCashInfo.AddRCRecord GLD.AP.GENERAL." & C_CMD_RC & "." & C_OPTION_ADD & "." & C_OPTION_RECORD
        If __ServerCallInProgress Then

            ' As in the searches above, an add started while this instance's own call waits is
            ' dropped; waiting for it would never end.
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing OrElse _IsUpdating OrElse _IsDeleting Then
                Return False
            End If
            ServerCallInProgressLogger(FullCallText & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(FullCallText & " is OK to continue", False, True)

        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(FullCallText, True, False)
        ' The message buffer is cleared at the start, so InfoOut holds only this call's messages.
        _RCAddInformation = ""               ' reset the add information to blank before proceeding
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        Try
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashAdd
            System.Console.WriteLine("AddRCRecord: AddHandler ProcessRevCashAdd")
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            System.Console.WriteLine("AddRCRecord: AddHandler HandleTimeout")
            ' RETAGS24132 Serv Call Error: AddRCRecord: _IsUpdating = True
            _IsUpdating = True
            System.Console.WriteLine("AddRCRecord: _IsUpdating = True")
            _AddSucceeded = False
            ' The header comes from the RCData instance passed in, not from this instance's own
            ' fields.
            strSearchString = RCData._RevCashHeaderData.RevCashHeader.AsString(_MySocketProxy.ServerDataType)
            ' The override choice is appended as a space followed by "Y" or "N". IsOverride is
            ' read but never changed.
            If IsOverride Then
                strSearchString = strSearchString & " Y"
            Else
                strSearchString = strSearchString & " N"
            End If
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                       New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_ADD, C_OPTION_RECORD, "Y", strSearchString))

            Dim AsOneBlock As New System.Text.StringBuilder
            Dim RecSize As Integer

            RecSize = TELTANORSystem.Databases.GLDSYS.REV_CASH.GetSize(_MySocketProxy.ServerDataType)

            Dim s As String = ""
            ' If RCData._RevCashDetailData is Nothing, this loop throws after the header was sent,
            ' and the Catch makes the call return False.
            For Each r As RevCashDetailRecord In RCData._RevCashDetailData
                s = ""
                s = r.RevCashDetail.AsString(_MySocketProxy.ServerDataType)
                AsOneBlock.Append(s)
            Next r

            ' Each chunk is the largest whole number of records that fits in 8000 characters. With
            ' a 150-character record, 8000 Mod 150 is 50, so each chunk is 7950 characters, or 53
            ' records.
            Dim strArray() As String = SplitStringIntoFixedSizeStringArray(AsOneBlock.ToString, 8000 - 8000 Mod RecSize)
            Dim command As New ServerCommandInfo()
            For Each s In strArray
                ' Full chunks divide exactly. A shorter last chunk still holds whole records,
                ' because each record's AsString is assumed to be RecSize long.
                Dim records As Integer = CInt(s.Length / RecSize)
                command = New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_ADD, C_OPTION_ADD, "N", s)
                ' The record count is sent as four digits, for example "0053".
                command.NumberOfRecords = GetFixedLengthString(records.ToString, 4, "0"c, False)
                _MySocketProxy.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), command)
            Next

            ' The final "Done" command, sub-option "03", marks the end of the detail stream.
            strSearchString = "Done"
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                         New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_ADD, C_OPTION_CHANGE, "Y", strSearchString))


        Catch ex As Exception
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashAdd
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsUpdating = False
            System.Console.WriteLine("AddRCRecord: _IsUpdating = False ex:" & ex.Message)
            _AddSucceeded = False
        Finally
            ' The wait sits in Finally, so it runs after both a normal send and a failed one.
            ' After a failure _IsUpdating is already False and the loop is skipped.
            While _IsUpdating
                Application.DoEvents()
            End While
            __ServerCallInProgress = False
            ServerCallInProgressLogger(FullCallText, False, False)
        End Try

        ' InfoOut is set before the flag is checked, so failure messages still reach the caller.
        ' _AddSucceeded is reset after a success so the next call starts False.
        InfoOut = _RCAddInformation
        If _AddSucceeded Then
            _AddSucceeded = False
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Matches only the "GLD.AP.GENERAL.11.02" reply. Status "03" and status "05" both count as
    ''' success; "05" also shows a balance-check warning box. Status "04" is a failure. Each message
    ''' record has a four-character line number, a two-character error code and then a description.
    ''' </summary>
    Public Sub ProcessRevCashAdd(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim RevCashAdd As String = "GLD.AP.GENERAL.11.02"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & MH.strCmd & "." & MH.strOption = RevCashAdd Then
            If MH.strCmd = C_CMD_RC And MH.strOption = C_OPTION_ADD Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashAdd
                    System.Console.WriteLine("ProcessRevCashAdd: RemoveHandler ProcessRevCashAdd")
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    System.Console.WriteLine("ProcessRevCashAdd: RemoveHandler HandleTimeout")
                    ' Cleared at the start of the handler and again in Finally, so AddRCRecord's
                    ' wait ends even if parsing throws.
                    _IsUpdating = False
                    System.Console.WriteLine("ProcessRevCashAdd: _IsUpdating = True")

                    Dim mRecords() As String
                    Dim RecCount As Integer = 0
                    Dim RecSize As Integer
                    Dim i As Integer
                    Dim X As Integer
                    RecSize = CInt(Val(MH.strRec_Size))
                    mRecords = SplitRecords(_SCB.Records, RecSize)

                    Select Case MH.strStatus
                        ' in the case where we get a status 03 return, then we've successfully added the record.
                        ' there may or may not be additional records as shown above.
                        Case C_OPTION_CHANGE
                            _AddSucceeded = True
                            ' in this case the records will contain an optional list of 
                            ' line: 0000 errorcode: 00 info: warning messages [records]
                            ' and one last record with the new RC number in the first 6 chars as "NNNNNN"
                            ' So we only need to process if the length of the array of records is > 1
                            ' in this case
                            If mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                ' Message lines are parsed only when the first record begins with
                                ' six numeric characters; otherwise only the status line is
                                ' appended.
                                If IsNumeric(mRecords(0).Substring(0, 6)) Then
                                    If mRecords.Length = 1 Then
                                        If IsNumeric(mRecords(0).Substring(0, 6)) Then _NewRCNo = mRecords(0).Substring(0, 6)
                                    Else
                                        For i = 0 To mRecords.Length - 2
                                            mRecords(i) = Replace(mRecords(i), ControlChars.NullChar, " ", 1, -1, CompareMethod.Binary)
                                            ' For example, "001207Amount missing" becomes
                                            ' "line:0012, error:07, desc:Amount missing".
                                            _RCAddInformation += "line:" & mRecords(i).Substring(0, 4).Trim & ", error:" & _
                                                mRecords(i).Substring(4, 2).Trim & ", desc:" & mRecords(i).Substring(6).Trim & vbCrLf
                                        Next i
                                        ' After the For loop, i is one past its last value, so i =
                                        ' Length-1 selects the final record. For three records the
                                        ' loop covers 0 and 1, and i ends at 2.
                                        If IsNumeric(mRecords(i).Substring(0, 6)) Then _NewRCNo = mRecords(i).Substring(0, 6)

                                    End If
                                End If
                            End If
                            ' The status line is always appended last. If a record is shorter than
                            ' six characters, Substring throws first, and the Catch marks the add
                            ' as failed.
                            _RCAddInformation += "Status " & MH.strStatus & " " & strInfo.TrimEnd & ". "

                        Case C_OPTION_DELETE    ' return strings are list of errors
                            _AddSucceeded = False
                            _RCAddInformation += "Status " & MH.strStatus & " " & strInfo & vbCrLf
                            ' Every record in a failure reply is read as a message line, including
                            ' the last one.
                            If Not mRecords Is Nothing AndAlso Not mRecords.Length < 1 AndAlso Not mRecords(0) Is Nothing Then
                                For X = 0 To mRecords.Length - 1
                                    mRecords(X) = Replace(mRecords(X), ControlChars.NullChar, " ", 1, -1, CompareMethod.Binary)
                                    _RCAddInformation += "line:" & mRecords(X).Substring(0, 4).Trim & ", error:" & mRecords(X).Substring(4, 2).Trim & ", desc:" & mRecords(X).Substring(6).Trim & vbCrLf
                                Next X

                            End If
                        Case C_OPTION_SEARCH
                            ' send OK message        
                            _AddSucceeded = True
                            _RCAddInformation += "Status " & MH.strStatus & " " & strInfo & ". "
                            MessageBox.Show("Balance Check Warning", "Add RC Record", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            ' in this case the records will contain an optional list of 
                            ' line: 0000 errorcode: 00 info: warning message
                            ' and one last record with the new RC number in the first 6 chars as "NNNNNN"
                            ' So we only need to process if the length of the array of records is > 1
                            ' in this case
                            If mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                ' For status "05", only the first record is checked for the new
                                ' number.
                                If IsNumeric(mRecords(0).Substring(0, 6)) Then _NewRCNo = mRecords(0).Substring(0, 6)
                            End If

                    End Select

                Catch ex As Exception
                    System.Console.WriteLine("ProcessRevCashAdd: _IsUpdating = False ex")
                    System.Console.WriteLine(ex.Message)
                    ' A parsing exception turns the add into a failure even when the status had
                    ' already set success.
                    _AddSucceeded = False
                Finally
                    _IsUpdating = False
                    System.Console.WriteLine("ProcessRevCashAdd: _IsUpdating = False Finally")
                    System.Console.WriteLine("ProcessRevCashAdd: status " & strInfo)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three-stage sequence as AddRCRecord, using option "03": the header with " Y" or " N",
    ''' the detail chunks under sub-option "02", then "Done" under sub-option "03".
    ''' ProcessRevCashUpdate handles the reply, and True means status "03" or "05". The result is
    ''' shared through _RCAddInformation and _NewRCNo, the same fields add uses.
    ''' </summary>
    Protected Friend Function UpdateRCRecord(ByVal RCData As RCPYMTInfo, ByRef SearchSocket As TELTANORSocketProxy, ByRef InfoOut As String, ByVal IsOverride As Boolean) As Boolean
        System.Console.WriteLine("UpdateRCRecord")
        Dim strSearchString As String = " "
        Const FullCallText As String = "RevCashInfo.UpdateRCRecord GLD.AP.GENERAL." & C_CMD_RC & "." & C_OPTION_CHANGE & "." & C_OPTION_RECORD
        If __ServerCallInProgress Then
            If DontWaitForServer OrElse _IsSearching OrElse _IsProcessing OrElse _IsUpdating OrElse _IsDeleting Then
                Return False
            End If
            ServerCallInProgressLogger(FullCallText & " waiting for an in-progress server call to complete", False, True)
            While __ServerCallInProgress
                Application.DoEvents()
            End While
            ServerCallInProgressLogger(FullCallText & " is OK to continue", False, True)
        End If
        __ServerCallInProgress = True
        ServerCallInProgressLogger(FullCallText, True, False)

        _RCAddInformation = ""               ' reset the add information to blank before proceeding
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()

        Try
            AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashUpdate
            System.Console.WriteLine("UpdateRCRecord: AddHandler ProcessRevCashUpdate")
            AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            System.Console.WriteLine("UpdateRCRecord: AddHandler HandleTimeout")
            _IsUpdating = True
            System.Console.WriteLine("UpdateRCRecord: _IsUpdating = True")
            _UpdateSucceeded = False
            strSearchString = RCData._RevCashHeaderData.RevCashHeader.AsString(_MySocketProxy.ServerDataType)
            ' The space and then the flag are appended, which gives the same " Y" or " N" ending
            ' as AddRCRecord.
            strSearchString = strSearchString & " "
            If IsOverride Then
                strSearchString = strSearchString & "Y"
            Else
                strSearchString = strSearchString & "N"
            End If
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                            New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_CHANGE, C_OPTION_RECORD, "Y", strSearchString))

            Dim AsOneBlock As New System.Text.StringBuilder
            Dim RecSize As Integer

            RecSize = TELTANORSystem.Databases.GLDSYS.REV_CASH.GetSize(_MySocketProxy.ServerDataType)

            Dim s As String = ""
            For Each r As RevCashDetailRecord In RCData._RevCashDetailData
                s = r.RevCashDetail.AsString(_MySocketProxy.ServerDataType)
                AsOneBlock.Append(s)
            Next r

            ' Same chunk sizing as AddRCRecord: the largest multiple of RecSize that fits in 8000
            ' characters.
            Dim strArray() As String = SplitStringIntoFixedSizeStringArray(AsOneBlock.ToString, 8000 - 8000 Mod RecSize)
            Dim command As New ServerCommandInfo()
            For Each s In strArray
                Dim records As Integer = CInt(s.Length / RecSize)
                command = New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_CHANGE, C_OPTION_ADD, "N", s)
                command.NumberOfRecords = GetFixedLengthString(records.ToString, 4, "0"c, False)
                _MySocketProxy.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), command)
            Next
            strSearchString = "Done"
            SearchSocket.SendCommand(New ServerTaskInfo("GLD", "AP", "GENERAL"), _
                                        New ServerCommandInfo(New ServerTaskInfo("GLD", "AP", "GENERAL"), C_CMD_RC, C_OPTION_CHANGE, C_OPTION_CHANGE, "Y", strSearchString))

        Catch ex As Exception
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashUpdate
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            _IsUpdating = False
            System.Console.WriteLine("UpdateRCRecord: _IsUpdating = False ex:" & ex.Message)
            _UpdateSucceeded = False
        Finally
            ' Waits only on _IsUpdating, which ProcessRevCashUpdate or HandleTimeout clears.
            While _IsUpdating
                Application.DoEvents()
            End While
            __ServerCallInProgress = False
            ServerCallInProgressLogger(FullCallText, False, False)
        End Try

        ' InfoOut receives the messages whatever the result, and _UpdateSucceeded is reset after a
        ' success.
        InfoOut = _RCAddInformation
        If _UpdateSucceeded Then
            _UpdateSucceeded = False
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Matches only the "GLD.AP.GENERAL.11.03" reply and interprets statuses as ProcessRevCashAdd
    ''' does. For status "03" the message lines are parsed without first checking that the leading
    ''' six characters are numeric, and for "04" and "05" strInfo is fully trimmed rather than only
    ''' on the right.
    ''' </summary>
    Public Sub ProcessRevCashUpdate(ByVal sender As Object, _
                                 ByRef MH As TELTANORSocketProxy.MessageHeaderNET, _
                                 ByVal strInfo As String, _
                                  ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim RC_CHANGE As String = "GLD.AP.GENERAL.11.03"

        If Trim(MH.strTask_App) & "." & Trim(MH.strTask_Module) & "." & Trim(MH.strTask_Task) & "." & _
            MH.strCmd & "." & MH.strOption = RC_CHANGE Then
            If MH.strCmd = C_CMD_RC And MH.strOption = C_OPTION_CHANGE Then
                Try
                    RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessRevCashUpdate
                    System.Console.WriteLine("ProcessRevCashUpdate: RemoveHandler ProcessRevCashUpdate")
                    RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
                    System.Console.WriteLine("ProcessRevCashUpdate: RemoveHandler HandleTimeout")
                    _IsUpdating = False
                    System.Console.WriteLine("ProcessRevCashUpdate: _IsUpdating = True")

                    Dim mRecords() As String
                    Dim RecSize As Integer
                    Dim i As Integer
                    Dim X As Integer
                    RecSize = CInt(Val(MH.strRec_Size))
                    mRecords = SplitRecords(_SCB.Records, RecSize)

                    Select Case MH.strStatus
                        ' in the case where we get a status 03 return, then we've successfully added the record.
                        ' there may or may not be additional records as shown above.
                        Case C_OPTION_CHANGE
                            _UpdateSucceeded = True
                            ' in this case the records will contain an optional list of 
                            ' line: 0000 errorcode: 00 info: warning messages [records]
                            ' and one last record with the new RC number in the first 6 chars as "NNNNNN"
                            ' So we only need to process if the length of the array of records is > 1
                            ' in this case
                            If mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                ' A single record is read only for the number. With more records,
                                ' all but the last become message lines and the last supplies the
                                ' number.
                                If mRecords.Length = 1 Then
                                    If IsNumeric(mRecords(0).Substring(0, 6)) Then _NewRCNo = mRecords(0).Substring(0, 6)
                                Else
                                    For i = 0 To mRecords.Length - 2
                                        mRecords(i) = Replace(mRecords(i), ControlChars.NullChar, " ", 1, -1, CompareMethod.Binary)
                                        _RCAddInformation += "line:" & mRecords(i).Substring(0, 4).Trim & ", error:" & _
                                            mRecords(i).Substring(4, 2).Trim & ", desc:" & mRecords(i).Substring(6).Trim & vbCrLf
                                    Next i
                                    ' i again ends at Length-1 after the loop, so this reads the
                                    ' final record.
                                    If IsNumeric(mRecords(i).Substring(0, 6)) Then _NewRCNo = mRecords(i).Substring(0, 6)
                                End If
                            End If
                            _RCAddInformation += "Status " & MH.strStatus & " " & strInfo.TrimEnd & ". "

                        Case C_OPTION_DELETE    ' return strings are list of errors
                            _UpdateSucceeded = False
                            _RCAddInformation += "Status " & MH.strStatus & " " & Trim(strInfo) & vbCrLf
                            If Not mRecords Is Nothing AndAlso mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                For X = 0 To mRecords.Length - 1
                                    mRecords(X) = Replace(mRecords(X), ControlChars.NullChar, " ", 1, -1, CompareMethod.Binary)
                                    _RCAddInformation += "line:" & mRecords(X).Substring(0, 4).Trim & ", error:" & mRecords(X).Substring(4, 2).Trim & ", desc:" & mRecords(X).Substring(6).Trim & vbCrLf
                                Next X

                            End If
                        Case C_OPTION_SEARCH
                            _UpdateSucceeded = True
                            _RCAddInformation += "Status " & MH.strStatus & " " & Trim(strInfo) & ". "
                            MessageBox.Show("Balance Check Warning", "Add RC Record", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, "OK", "Yes", "No", "Cancel", "Abort", "Retry", "Ignore", 0, Nothing, HorizontalAlignment.Left, False, "OK", 0)
                            ' in this case the records will contain an optional list of 
                            ' line: 0000 errorcode: 00 info: warning message
                            ' and one last record with the new RC number in the first 6 chars as "NNNNNN"
                            ' So we only need to process if the length of the array of records is > 1
                            ' in this case
                            If mRecords.Length >= 1 AndAlso Not mRecords(0) Is Nothing Then
                                If IsNumeric(mRecords(0).Substring(0, 6)) Then _NewRCNo = mRecords(0).Substring(0, 6)
                            End If

                    End Select

                Catch ex As Exception
                    System.Console.WriteLine("ProcessRevCashUpdate: _IsUpdating = False ex")
                    System.Console.WriteLine(ex.Message)
                    ' Any parsing exception marks the update as failed, and Finally then clears
                    ' _IsUpdating.
                    _UpdateSucceeded = False
                Finally
                    _IsUpdating = False
                    System.Console.WriteLine("ProcessRevCashUpdate: _IsUpdating = False Finally")
                    System.Console.WriteLine("ProcessRevCashUpdate: status " & Trim(strInfo))
                End Try
            End If
        End If
    End Sub

    Protected Friend Sub UpdateSearchStatus()
        ' Pushes the current searching and processing flags to the main form's "RC" indicator.
        ' Handlers call it after every flag change they make.
        _mainForm.SetStatusIndicator("RC", _IsSearching, _IsProcessing)
    End Sub
    ''' <summary>
    ''' Rewrites one grid row from _SearchData(RowIndex). RowIndex must be a valid index into
    ''' _SearchData; an index beyond the table's rows is ignored. Unlike AddDataToResultsGrid, text
    ''' keeps its trailing spaces, and only the audit and payment-due dates are checked for a zero date.
    ''' </summary>
    Protected Friend Sub UpdateDataRow(ByVal RowIndex As Integer)
        If Not _SearchData_DataSet Is Nothing Then
            If Not _SearchData_DataSet.Tables(0) Is Nothing Then
                Dim _data_table As DataTable
                _data_table = _SearchData_DataSet.Tables(0)

                ' _SearchData(RowIndex) is read before the row-count check, so RowIndex must
                ' already be valid for the array.
                If Not _SearchData(RowIndex).ItemNo Is Nothing Then
                    If _data_table.Rows.Count > RowIndex Then
                        Dim _data_row As DataRow
                        _data_row = _data_table.Rows(RowIndex)

                        _data_row("colFY") = _SearchData(RowIndex).FiscalYear
                        _data_row("colItemNo") = _SearchData(RowIndex).ItemNo
                        _data_row("colDesc") = _SearchData(RowIndex).Desc
                        _data_row("colVendor") = _SearchData(RowIndex).VendorNumber & " - " & _SearchData(RowIndex).VendorAddr
                        _data_row("colVendorName") = _SearchData(RowIndex).VendorName
                        _data_row("colBatch") = _SearchData(RowIndex).BatchNumber
                        ' Unlike AddDataToResultsGrid, a date that fails the test is not written,
                        ' so the cell keeps its earlier value.
                        If IsDate(_SearchData(RowIndex).InvoiceDate) Then _data_row("colInvoiceDate") = FormatTELTANORDateString(_SearchData(RowIndex).InvoiceDate)
                        If IsDate(_SearchData(RowIndex).DateEntered) Then
                            If _SearchData(RowIndex).DateEntered.Year > 1 Then
                                _data_row("colDateEntered") = FormatTELTANORDateString(_SearchData(RowIndex).DateEntered)
                            End If
                        End If
                        If IsDate(_SearchData(RowIndex).DatePaid) Then
                            If _SearchData(RowIndex).DatePaid.Year > 1 Then
                                _data_row("colDatePaid") = FormatTELTANORDateString(_SearchData(RowIndex).DatePaid)
                            End If
                        End If
                        _data_row("colWarrantNo") = _SearchData(RowIndex).WarrantNo
                        _data_row("colHoldFlag") = _SearchData(RowIndex).HoldFlag
                        _data_row("colAuditID") = _SearchData(RowIndex).AuditID
                        ' The audit date is written only when it is not a zero date; otherwise the
                        ' cell keeps its earlier value.
                        If Not isZeroDate(_SearchData(RowIndex).AuditDate) Then _data_row("colAuditDate") = FormatTELTANORDateString(_SearchData(RowIndex).AuditDate)
                        _data_row("colAuditTime") = FormatTimeString(_SearchData(RowIndex).AuditTime)
                        _data_row("colTransType") = _SearchData(RowIndex).TransType
                        If IsDate(_SearchData(RowIndex).PaymentDue) AndAlso Not isZeroDate(_SearchData(RowIndex).PaymentDue) Then
                            _data_row("colPaymentDue") = FormatTELTANORDateString(_SearchData(RowIndex).PaymentDue)
                        Else
                            ' The payment-due cell is reset to DBNull when the date is missing or
                            ' zero, so a removed due date clears the cell.
                            _data_row("colPaymentDue") = DBNull.Value
                        End If
                        ' AcceptChanges commits the rewritten values, so the row is not left
                        ' marked as modified.
                        _data_table.AcceptChanges()
                    End If
                End If
            End If
        End If

    End Sub

    Friend ucRevCashResultsColumnWidths() As Int32
    Friend ucRevCashResultsColumnDisplayIndices() As Int32
    ''' <summary>
    ''' The criteria list that SaveSearchCriteria and GetSearchCriteria save and restore by key.
    ''' </summary>
    Friend ucRevCashSearchCriteria As System.Collections.SortedList

    Friend frmRevCashLocSize As String
    Friend frmRevCashColumnWidths() As Int32
    Friend frmRevCashSizeLookupChecked As Boolean

    Friend frmIncreaseRCBalanceLocSize As String

    Friend _AddFrom As Boolean
    Friend _IsBinding As Boolean

#End Region

    ''' <summary>
    ''' Enum values are 0, 1 and 2 in declaration order: Hold, Move, UnHold.
    ''' </summary>
    Public Enum RevCashHeaderUpdateOptions
        Hold
        Move
        UnHold
    End Enum

End Class
