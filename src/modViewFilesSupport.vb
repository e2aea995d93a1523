' Builds the lookup data that the document-viewing screens need: numeric document types become the
' short codes the app uses, two-digit years become four-digit ones, and the per-application
' document-type list is filled for a combo box. BuildDataTableForDocType calls DocumentTypeAsValue
' to get the user-security keys it checks against the shared _USERSEC_ATTACH instance. The
' module-level objects are created once and shared by every caller in the project.
Imports System.Runtime.InteropServices
Imports TELTANORSystem.Databases

Module modViewFilesSupport

   ''' <summary>
   ''' The numeric values only select a case in DocumentTypeAsValue, and None is the only member
   ''' that maps to an empty code.
   ''' </summary>
   Public Enum DocumentType
      Requisition = 0
      PurchaseOrder = 1
      POPayments = 2
      PayVouchers = 3
      TravelClaims = 4
      CreditMemos = 5
      RevolvingCash = 6
      SetUpPayables = 7
      PayablesPayments = 8
      Liabilities = 9
      None = 10
   End Enum
   Public Enum UpdateModeType
      Header = 0
      Data = 1
      Finalize = 2
   End Enum

    ''' <summary>
    ''' These instances are created when the module is first used, so every caller shares the same
    ''' district cache and security objects.
    ''' </summary>
    Friend _DistrictRecord As New DistrictRecords
    Friend _USERSEC_ATTACH As New UserSecurityManager.USERSEC_ATTACH
    Friend _USERSEC_POXDOC As New UserSecurityManager.USERSEC_POXDOC
    Friend WithEvents pdfReader As New TELTANORSystem.QSSPDFReader

    ''' <summary>
    ''' Binds to the ANSI ShellExecuteA entry. VBByRefStr passes each string by reference in the
    ''' form that entry point expects.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="ShellExecuteA", ExactSpelling:=True,
        CharSet:=CharSet.Ansi, SetLastError:=True)>
   Friend Function ShellExecuteA(ByVal hWnd As IntPtr,
      <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpOperation As String,
      <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFile As String,
      <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpParameters As String,
      <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDirectory As String,
      ByVal nShowCmd As Integer) As IntPtr
   End Function 'ShellExecuteA

   ''' <summary>
   ''' Requisition is the only type whose code depends on forUsersec. It gives "RQ" for security
   ''' lookups and "REQ" otherwise, so callers must choose the right form. A value outside the enum
   ''' falls to Case Else and returns "??".
   ''' </summary>
   Friend Function DocumentTypeAsValue(ByVal DocumentType As DocumentType, Optional ByVal forUsersec As Boolean = False) As String

      DocumentTypeAsValue = ""
      Select Case DocumentType
         Case DocumentType.None
            DocumentTypeAsValue = ""
         Case DocumentType.CreditMemos
            DocumentTypeAsValue = "CM"
         Case DocumentType.Liabilities
            DocumentTypeAsValue = "LB"
         Case DocumentType.PayablesPayments
            DocumentTypeAsValue = "CL"
         Case DocumentType.PayVouchers
            DocumentTypeAsValue = "PV"
         Case DocumentType.POPayments
            DocumentTypeAsValue = "PM"
         Case DocumentType.PurchaseOrder
            DocumentTypeAsValue = "PO"
         Case DocumentType.Requisition
            If forUsersec Then
               DocumentTypeAsValue = "RQ"
            Else
               DocumentTypeAsValue = "REQ"
            End If
         Case DocumentType.RevolvingCash
            DocumentTypeAsValue = "RC"
         Case DocumentType.SetUpPayables
            DocumentTypeAsValue = "EP"
         Case DocumentType.TravelClaims
            DocumentTypeAsValue = "TC"
         Case Else
            DocumentTypeAsValue = "??"
      End Select
   End Function

   ''' <summary>
   ''' Uses Val on the first character as a pivot: "24" gives "2024" because 2 &lt; 5, and "98"
   ''' gives "1998". A first character that is not a digit makes Val return 0, which selects "20".
   ''' </summary>
   Friend Function GetFourDigitYear(ByVal Year As String) As String
      If Val(Microsoft.VisualBasic.Mid$(Year, 1, 1)) < 5 Then
         GetFourDigitYear = "20" & Year
      Else

         GetFourDigitYear = "19" & Year
      End If
   End Function 'GetFourDigitYear

   ''' <summary>
   ''' Returns a Value/Description table for a combo box. Only an AppID of "APY" (after trimming)
   ''' yields document rows, and any other AppID yields a single blank row.
   ''' </summary>
   Friend Function BuildDataTableForDocType(ByVal AppID As String) As DataTable
      'get rid of extra blank spaces on the appid that is passed in
      Dim holdDT As New DataTable("holdDataSet")
      Try
         Dim holdDR As DataRow
         Dim holdRequisitions As Boolean
         Dim holdPurchaseOrder As Boolean
         Dim holdPOPayments As Boolean

         'setup the desc table
         With holdDT
            .Columns.Add("Value", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
         End With

         'check which app is active and load the desc
         Select Case AppID.Trim
            Case "APY"
               ' The flags are read in order PO, RQ, PM. If one lookup throws, it and every later
               ' flag stay False. For example, a failure on RQ still keeps the PO row but drops
               ' REQ and PM.
               Try
                  holdPurchaseOrder = _USERSEC_ATTACH.Item(DocumentTypeAsValue(DocumentType.PurchaseOrder, forUsersec:=True))
                  holdRequisitions = _USERSEC_ATTACH.Item(DocumentTypeAsValue(DocumentType.Requisition, forUsersec:=True))
                  holdPOPayments = _USERSEC_ATTACH.Item(DocumentTypeAsValue(DocumentType.POPayments, forUsersec:=True))

               Catch ex As Exception
               End Try

               ' The row value is the "REQ" form, even though the permission check used "RQ".
               If holdRequisitions Then
                  'REQ - Purchase Requisition Document
                  holdDR = holdDT.NewRow
                  holdDR.Item("Value") = "REQ"
                  holdDR.Item("Description") = "REQ    - Requisitions"
                  holdDT.Rows.Add(holdDR)
               End If

               If holdPurchaseOrder Then
                  'PO  - Product Purchase Order Document
                  holdDR = holdDT.NewRow
                  holdDR.Item("Value") = "PO"
                  holdDR.Item("Description") = "PO     - Purchase Orders"
                  holdDT.Rows.Add(holdDR)
               End If

               If holdPOPayments Then
                  'PM  - P.O. Paymant Document
                  holdDR = holdDT.NewRow
                  holdDR.Item("Value") = "PM"
                  holdDR.Item("Description") = "PM     - Purchase Order Payment"
                  holdDT.Rows.Add(holdDR)
               End If

               'RCT  - Receipts Document
               holdDR = holdDT.NewRow
               holdDR.Item("Value") = "RCT"
               holdDR.Item("Description") = "RCT    - Receipts"
               holdDT.Rows.Add(holdDR)

               'WARR  - Warrants Document
               holdDR = holdDT.NewRow
               holdDR.Item("Value") = "WARR"
               holdDR.Item("Description") = "WARR   - Warrants"
               holdDT.Rows.Add(holdDR)

               'POCO  - Change order
               holdDR = holdDT.NewRow
               holdDR.Item("Value") = "POCO"
               holdDR.Item("Description") = "POCO   - Change Orders"
               holdDT.Rows.Add(holdDR)

            Case Else
               holdDR = holdDT.NewRow
               holdDR.Item("Value") = " "
               holdDR.Item("Description") = " "
               holdDT.Rows.Add(holdDR)
         End Select

         ' Only DefaultView is sorted, and the rows keep insertion order. The padded descriptions
         ' start with the code, so a bound control lists the entries alphabetically by code.
         Dim strDescColumn As String = "Description"
         Dim strSortDirection As String = " ASC"
         Dim strQSORTSTRING As String = "{0} {1}"
         Try
            holdDT.DefaultView.Sort = String.Format(strQSORTSTRING, strDescColumn, strSortDirection)
         Catch ex As Exception
         End Try
         BuildDataTableForDocType = holdDT

      Catch ex As Exception
         ' A failure partway returns whatever rows were already added, unsorted.
         BuildDataTableForDocType = holdDT
      End Try
   End Function

End Module
