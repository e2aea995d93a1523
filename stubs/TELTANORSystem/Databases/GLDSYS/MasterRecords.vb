' Stand-in for the framework's master-file record layouts that can't be had. Tables in Server/data (one record per
' line, as AsString writes it): DISTRICT.txt (key No 2 + YrNo 2, as the program compares them with the sign-on's district and year; GlDiNo 2;
' the account-class layout is AcNoFields fields AcFieldId/Start/Len/Type/Delim), PERPAY.DISTRICT.txt, ACCOUNT.txt
' (DiNo 2 + YrNo 2 + Acctclass 40; balance = Budget - Expended - Encumbered), VENDOR.txt (DiNo 2 + No 6),
' VENDOR_EXT.txt (D_VENDOR_EXT), BATCH.txt (DiNo 2 + YrNo 2 + No 4; Kind S standard / R revolving / X due-date,
' Status O open / C closed), CSSF_OPTION.txt (CssfDiNo 2), PROGRAM_OPTION.txt (Key = district + program, e.g. 01PCL020),
' WARRANT.txt (DiNo 2 + YrNo 2 + No 8), M_FIELD_MASTER.txt.

Namespace TELTANORSystem.Databases.GLDSYS

    <RecordLayout("No 2, YrNo 2, GlDiNo 2, Name 30, AcctTitle 30, AcctclassLen 2, AcNoFields 2, AcFieldId 8x16, AcFieldStart 2x16, AcFieldLen 2x16, " &
                  "AcFieldType 1x16, AcFieldDelim 1x16, AcctPreset 40!, FundLoc 2, ObjectLoc 2, SubobjectLoc 2, PseudocodeLen 2, OveridePwd 8")>
    Public Class DISTRICT
        Inherits GldRecord(Of DISTRICT)
        Public No, YrNo, GlDiNo, Name, AcctTitle, AcctPreset, OveridePwd As String
        Public AcNoFields, FundLoc, ObjectLoc, SubobjectLoc, PseudocodeLen As Integer
        ''' <summary>Length of an account class (a property: the program also reads it as AcctclassLen()).</summary>
        Public Property AcctclassLen As Integer
        Public AcFieldId(), AcFieldType(), AcFieldDelim() As String
        Public AcFieldStart(), AcFieldLen() As Integer
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    <RecordLayout("DiNo 2, YrNo 2, Acctclass 40, Status 1, Title 30, Budget 16.2, Expended 16.2, Encumbered 16.2")>
    Public Class ACCOUNT
        Inherits GldRecord(Of ACCOUNT)
        Public DiNo, YrNo, Acctclass, Status, Title As String
        Public Budget, Expended, Encumbered As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
        ''' <summary>What is left to spend.</summary>
        Public ReadOnly Property Balance As Double
            Get
                Return Budget - Expended - Encumbered
            End Get
        End Property
    End Class

    ''' <summary>Vendor master (MsgFlag = hold-message number, 0 none; HoldPymt Y = payments on hold).</summary>
    <RecordLayout("DiNo 2, No 6, Name 30, Addr1 30, Addr2 30, Addr3 30, City 18, State 2, Zip 10, Rname 30, Raddr1 30, Raddr2 30, Raddr3 30, Rcity 18, " &
                  "Rstate 2, Rzip 10, Ve1099Flag 1, HoldPymt 1, IdNo 10, Ve1099Name 30, Deleted 1, Ve1099Preset 1, Contact 20, PhoneAc 3, PhoneNo 7, " &
                  "Comment 30, TermsPcnt 4.2, VendorType 2, UtRates 6.3x2, UTOb1 8, UTSo1 8, UTOb2 8, UTSo2 8, UtDftFlag 1, MsgFlag 1, VeAddrNo 2, Category 4")>
    Public Class VENDOR
        Inherits GldRecord(Of VENDOR)
        Public DiNo, No, Name, Addr1, Addr2, Addr3, City, State, Zip, Rname, Raddr1, Raddr2, Raddr3, Rcity, Rstate, Rzip As String
        Public Ve1099Flag, HoldPymt, IdNo, Ve1099Name, Deleted, Ve1099Preset, Contact, PhoneAc, PhoneNo, Comment, VendorType As String
        Public UTOb1, UTSo1, UTOb2, UTSo2, UtDftFlag, MsgFlag, VeAddrNo, Category As String
        Public TermsPcnt As Double
        Public UtRates() As Decimal
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
        ''' <summary>Use-tax rate 1 (index 0) or 2 (index 1).</summary>
        Public Function UTaxRate(ByVal index As Integer) As Decimal
            Return UtRates(index)
        End Function
    End Class

    ''' <summary>Vendor extension (bank transfer type/routing/account, e-mail, web); Key = "0" + district 2 + vendor 6.</summary>
    <RecordLayout("Key 9, VeeBankTrType 2, VeeBankAbaNo 10, VeeBankAcctNo 18, Email 60, Web 60, Ext 889!")>
    Public Class D_VENDOR_EXT
        Inherits GldRecord(Of D_VENDOR_EXT)
        Public Key, VeeBankTrType, VeeBankAbaNo, VeeBankAcctNo, Email, Web, Ext As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Batch (Kind S standard, R revolving, X due-date; Status O open, C closed, R released, P posted, H held, V void).</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 4, Desc 30, Kind 1, Status 1, OpenDate 8, XDateCtl 1, XDueDateClosed 8, XDueDateLast 8, AuditDate 8, AuditId 4, AuditTime 8")>
    Public Class BATCH
        Inherits GldRecord(Of BATCH)
        Public DiNo, YrNo, No, Desc, Kind, Status, XDateCtl, AuditId As String
        Public AuditTime As Integer
        Public OpenDate, XDueDateClosed, XDueDateLast, AuditDate As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>District options: use-tax liability object/source, GL range, default reconciliation object.</summary>
    <RecordLayout("CssfDiNo 2, UtLiabOb 8, UtLiabSo 8, GlBeg 8, GlEnd 8, ReconObject 8")>
    Public Class CSSF_OPTION
        Inherits GldRecord(Of CSSF_OPTION)
        Public CssfDiNo, UtLiabOb, UtLiabSo, GlBeg, GlEnd, ReconObject As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Program option: Key = district + program name (e.g. 01PCL020), Data = the program's option bytes.</summary>
    <RecordLayout("Key 10, Data 100!")>
    Public Class PROGRAM_OPTION
        Inherits GldRecord(Of PROGRAM_OPTION)
        Public Key, Data As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Warrant (Status = status code: O outstanding, C cancelled, S stopped, V voided, X outlawed, R redeemed).</summary>
    <RecordLayout("DiNo 2, YrNo 2, No 8, Status 20, DatePaid 8, Amount 14.2, VeNo 6, Name 30")>
    Public Class WARRANT
        Inherits GldRecord(Of WARRANT)
        Public DiNo, YrNo, No, Status, VeNo, Name As String
        Public Amount As Double
        Public DatePaid As Date
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

    ''' <summary>Account-class field master: FieldId matches DISTRICT.AcFieldId.</summary>
    <RecordLayout("FieldId 8, FieldMnemonic 8, FieldName 30")>
    Public Class M_FIELD_MASTER
        Inherits GldRecord(Of M_FIELD_MASTER)
        Public FieldId, FieldMnemonic, FieldName As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

End Namespace

Namespace TELTANORSystem.Databases.PERPAY

    ''' <summary>District of the personnel/payroll master (table PERPAY.DISTRICT.txt).</summary>
    <RecordLayout("No 3, Name 30")>
    Public Class DISTRICT
        Inherits GldRecord(Of DISTRICT)
        Public No, Name As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal s As String)
            Init(s)
        End Sub
    End Class

End Namespace
