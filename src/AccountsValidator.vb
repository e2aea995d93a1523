' Checks the account text in each grid row, collects rows with full accounts into sorted line
' items, hands them to AccountsBulkValidation, and writes the returned balances back into the
' grid. The constructor stores the grid, the shared account control and the column indexes. A
' typical run calls GetSortedAccounts, then GetMassValidations, then UpdateBalances (which reads
' from the validator that GetMassValidations created), and then CombineErrors. GetAccountRowStatus
' and GetSortedAccounts both overwrite qacAccount.Text for each row, so that control's text
' changes during every scan. Events from the bulk validator are passed on as status messages,
' override requests and row tags.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.GlobalServerCalls


Public Class AccountsValidator


#Region " EVENT DECLARATIONS "
    Public Event DisplayStatus(ByVal Msg As String)
    ''' <summary>
    ''' ByRef so that a listener can set the flag; the handler then copies whatever the listener
    ''' left into _IsOverrideMode.
    ''' </summary>
    Public Event OverrideRequired(ByRef IsOverrideMode As Boolean)
#End Region


#Region "Program as Plugin"
    ''' <summary>
    ''' A new instance is made on every GetMassValidations call, and UpdateBalances reads line
    ''' balances from the most recent one.
    ''' </summary>
    Dim WithEvents _AccountsBulkValidation As AccountsBulkValidation
    Private WithEvents _MessageForm As frmMessage
    Private _MessageFormResponded As Boolean
    Private _MessageFormCancelled As Boolean
    Private _MessageFormOkayed As Boolean
    ''' <summary>
    ''' Holds the last answer to OverrideRequired and is passed into the next
    ''' AccountsBulkValidation, so an override given once carries into later runs.
    ''' </summary>
    Private _IsOverrideMode As Boolean
    ''' <summary>
    ''' Replaced as a whole by GetMassValidations and filled by CombineErrors, and is Nothing before
    ''' the first validation.
    ''' </summary>
    Private colErrors As Microsoft.VisualBasic.Collection
    Private colErrorsNonAccount As Microsoft.VisualBasic.Collection

    Private Sub _AccountsBulkValidation_DisplayStatus(ByVal msg As String) Handles _AccountsBulkValidation.DisplayStatus
        RaiseEvent DisplayStatus(msg)
    End Sub

    ''' <summary>
    ''' Own listeners are raised first so they can change the value, and only that changed value is
    ''' stored.
    ''' </summary>
    Private Sub _AccountsBulkValidation_OverrideRequired(ByRef IsOverrideMode As Boolean) Handles _AccountsBulkValidation.OverrideRequired
        Try
            RaiseEvent OverrideRequired(IsOverrideMode)
            _IsOverrideMode = IsOverrideMode
        Catch ex As Exception
        End Try
    End Sub


    Private Sub _AccountsBulkValidation_SetRowTag(LineNo As String, tagval As String) Handles _AccountsBulkValidation.SetRowTag
        Try
            ' LineNo is the grid row index as text, as set from ctr in GetSortedAccounts; a bad
            ' index or non-numeric value is silently ignored.
            qg.Rows(CInt(LineNo)).Tag = tagval
        Catch ex As Exception
        End Try
    End Sub

#End Region



    Sub New(ByVal pProgramName As String, ByRef pqg As TELTANORGridNET, ByRef pqacAccount As TELTANORAccountClass, ByVal pAccountColumnIndex As Integer, ByVal pPaymentColumnIndex As Integer, Optional ByVal pRemainingBalanceColumnIndex As Integer = -1, Optional ByVal pOverdrawnAmountColumnIndex As Integer = -1)
        'clear out all the non-account errors either on inits or
        'when called to do so
        'the nonaccount errors are things like mass validations
        'but not associated with partial or full accounts
        'since they were validated on the grid object level
        AddValidationErrorNonAccount("", "", "", True)
        Me._ProgramName = pProgramName
        Me.qg = pqg
        Me.qacAccount = pqacAccount
        Me.AccountColumnIndex = pAccountColumnIndex
        Me.PaymentColumnIndex = pPaymentColumnIndex
        Me.RemainingBalanceColumnIndex = pRemainingBalanceColumnIndex
        Me.OverdrawnAmountColumnIndex = pOverdrawnAmountColumnIndex
    End Sub

    'the mass/bulk validation errros
    'what was on the account
    'now that we formalized all the xml errors and messages
    Public ReadOnly Property Errors() As Collection
        Get
            Return colErrors
        End Get
    End Property

    Private _ProgramName As String

    Private qg As TELTANORGridNET

    Private qacAccount As TELTANORAccountClass

    Private AccountColumnIndex As Integer

    Private PaymentColumnIndex As Integer

    Private RemainingBalanceColumnIndex As Integer

    Private OverdrawnAmountColumnIndex As Integer

    'the non account line item client validtions
    'like duplicate account lines
    'blank grid with payment rows
    Public ReadOnly Property ErrorsNonAccount() As Collection
        Get
            Return colErrorsNonAccount
        End Get
    End Property


    ''' <summary>
    ''' Returns Nothing instead of a partial list if anything throws while the rows are read.
    ''' </summary>
    Public Function GetSortedAccounts(ByVal LineItemBudgetType As String) As SortedList(Of String, ACSBALCHK_CONTROL_LineItem)
        Dim LineItem As ACSBALCHK_CONTROL_LineItem, Workstring1 As String, Workstring2 As String, Work As Decimal
        'cant have a line before the code i inserted to update the
        ' grid's account column
        'A35C 4990# 10 12224 3041.56 RE<CR>
        Dim RowCount As Integer = qg.RowCount, FullYear As String = GetFullYear(UserYear), LocalDistrictNo As String = UserDiNo
        ' Leaves out the trailing new-row placeholder so it is never read as data.
        If qg.AllowAddNew Then
            RowCount -= 1
        End If
        GetSortedAccounts = New SortedList(Of String, ACSBALCHK_CONTROL_LineItem)
        Try
            For ctr As Integer = 0 To RowCount - 1
                ' Rows with no account or a partial account are skipped, so they never reach mass
                ' validation.
                If GetAccountRowStatus(ctr) = AccountRowStatus.FullAccount Then
                    Workstring1 = qg.GetCellValue(Me.AccountColumnIndex, ctr).ToString()
                    qacAccount.Text = Workstring1
                    Workstring2 = qacAccount.ClipText
                    LineItem = New ACSBALCHK_CONTROL_LineItem
                    LineItem.LineNo = ctr.ToString
                    LineItem.DistrictNo = LocalDistrictNo
                    LineItem.YearNo = FullYear
                    LineItem.TransactionType = "RC"
                    LineItem.AcctClass = Workstring2
                    ' A missing payment column or an empty cell gives an amount of "0" rather than
                    ' skipping the row.
                    If PaymentColumnIndex = -1 OrElse qg.Rows(ctr).Cells(PaymentColumnIndex).Value Is Nothing OrElse qg.Rows(ctr).Cells(PaymentColumnIndex).Value Is DBNull.Value Then
                        LineItem.Amount = "0"
                    Else
                        If Decimal.TryParse(qg.Rows(ctr).Cells(PaymentColumnIndex).Value.ToString(), Work) Then
                            ' The amount becomes whole cents and is floored, not rounded: 12.345
                            ' gives 1234, and -1.005 gives -101.
                            LineItem.Amount = Format(Math.Floor(Work * 100), "0")
                        Else
                            LineItem.Amount = "0"
                        End If
                    End If
                    LineItem.ProgramName = Me._ProgramName
                    LineItem.BudgetType = LineItemBudgetType
                    ' The key is the account text padded to 50 characters plus a four-digit row
                    ' number, for example "A35C" plus 46 spaces plus "0007". Rows sort by account
                    ' and then by row, and the same account on two rows still gets two distinct
                    ' keys.
                    GetSortedAccounts.Add(Workstring2.PadRight(50) + Format(ctr, "0000"), LineItem)
                End If
            Next
        Catch ex As Exception
            GetSortedAccounts = Nothing
        End Try
    End Function

    Public Sub RemoveBlankRows()
        Dim tAccountRowStatus As Integer
        Try
            ' Walks backwards so that removing a row does not shift the indexes of rows still to
            ' be visited.
            For ctr As Integer = qg.RowCount - 1 To 0 Step -1
                Try
                    If Not qg.Rows(ctr).IsNewRow Then
                        tAccountRowStatus = GetAccountRowStatus(ctr)
                        If tAccountRowStatus = AccountRowStatus.NoAccount Then
                            qg.RemoveRow(ctr)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    'this returns the row indexes of rows that require more characters in the account box
    Public Function GetRowsWithPartialAccounts() As Integer()
        Dim tAccountRowStatus As Integer
        ' Grows by one slot for each match; returns Nothing, not an empty array, when no row is
        ' partial.
        Dim PartialAccountRows() As Integer = Nothing
        Try
            For Each gr As DataGridViewRow In qg.Rows
                If qg.AllowAddNew Then
                    If gr.IsNewRow Then
                        Continue For
                    End If
                End If
                tAccountRowStatus = GetAccountRowStatus(gr.Index)
                If tAccountRowStatus = AccountRowStatus.PartialAccount Then
                    If PartialAccountRows Is Nothing Then
                        ReDim PartialAccountRows(0)
                    Else
                        ReDim Preserve PartialAccountRows(PartialAccountRows.Length)
                    End If
                    PartialAccountRows(PartialAccountRows.Length - 1) = gr.Index
                End If
            Next
        Catch ex As Exception
        End Try
        Return PartialAccountRows
    End Function

    Public Enum AccountRowStatus
        NoAccount
        PartialAccount
        FullAccount
    End Enum
    'this will tell us the state of the account text on the grid
    Public Function GetAccountRowStatus(ByVal rowidx As Integer) As AccountRowStatus
        Dim Account As String
        Try
            If qg.GetCellValue(AccountColumnIndex, rowidx) Is Nothing OrElse qg.GetCellValue(AccountColumnIndex, rowidx) Is DBNull.Value Then
                Return AccountRowStatus.NoAccount
            End If
            'if it is, set it
            Account = qg.GetCellValue(AccountColumnIndex, rowidx).ToString
            ' The control is given the cell text, and its ClipText decides emptiness, so a cell
            ' that holds only formatting counts as NoAccount.
            qacAccount.Text = Account
            If qacAccount.ClipText = "" Then
                Return AccountRowStatus.NoAccount
            End If
            If qacAccount.IsPartialAccountNumber Then
                Return AccountRowStatus.PartialAccount
            Else
                Return AccountRowStatus.FullAccount
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function GetMassValidations(ByRef sl As SortedList(Of String, ACSBALCHK_CONTROL_LineItem), ByVal budgetType As String) As Boolean
        Dim bRet As Boolean = True
        Try
            ' The override flag stored from earlier OverrideRequired answers goes into the new
            ' validator.
            _AccountsBulkValidation = New AccountsBulkValidation(_ProgramName, _IsOverrideMode)
            bRet = _AccountsBulkValidation.GetMassValidations(sl, budgetType)
            ' Replaces any earlier errors, including non-account errors that an earlier
            ' CombineErrors merged in.
            colErrors = _AccountsBulkValidation.Errors
        Catch ex As Exception
            ' On an exception the result is a single hard error carrying the exception message and
            ' no line number.
            bRet = False
            colErrors = New Microsoft.VisualBasic.Collection
            Dim vErr As New ValidationError
            vErr.LineNo = ""
            vErr.Msg = ex.Message
            vErr.Title = ""
            vErr.IsHardError = True
            colErrors.Add(vErr)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Does nothing until GetMassValidations has created a validator. The balances are cents, so
    ''' "305614" is shown as "3,056.14"; a value that fails to parse is shown as 0.00.
    ''' </summary>
    Public Sub UpdateBalances()
        Dim sl As SortedList(Of String, ACSBALCHK_CONTROL_LineItem), decValue As Decimal
        Try
            If _AccountsBulkValidation Is Nothing Then Exit Sub
            sl = _AccountsBulkValidation.GetLineBalances
            If sl Is Nothing OrElse sl.Count = 0 Then Exit Sub
            For Each item As ACSBALCHK_CONTROL_LineItem In sl.Values
                Decimal.TryParse(item.ResponseAccountBalance, decValue)
                If RemainingBalanceColumnIndex >= 0 Then
                    ' item.LineNo is the row index captured by GetSortedAccounts, so rows must not
                    ' be removed or reordered between the two calls.
                    qg.Rows(CInt(item.LineNo)).Cells(Me.RemainingBalanceColumnIndex).Value = Format(decValue / 100, "#,##0.00")
                End If
                decValue = Nothing
                Decimal.TryParse(item.ResponseOverdrawnAmount, decValue)
                If OverdrawnAmountColumnIndex >= 0 Then
                    qg.Rows(CInt(item.LineNo)).Cells(Me.OverdrawnAmountColumnIndex).Value = Format(decValue / 100, "#,##0.00")
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    'this combines both the nonaccount errors + account errors
    'so that the validation can show both
    'source and target object types are colErrors and colErrorsNonAccount
    Public Sub CombineErrors()
        Dim cErrors As Integer
        Dim cErrorsNonAccount As Integer
        Try
            'get errors count if any
            If Not colErrorsNonAccount Is Nothing Then cErrorsNonAccount = colErrorsNonAccount.Count
            ' A Nothing collection counts as zero errors, so the merge works before any validation
            ' has run.
            If Not colErrors Is Nothing Then cErrors = colErrors.Count

            'easy if no errors at all
            If cErrorsNonAccount = 0 Then Exit Sub

            'the dev made no errors, so share the love,
            'share the errors (self reference)
            'also get rid of the non account errors collection
            If cErrors = 0 Then
                ' With no account errors, the non-account collection itself becomes colErrors.
                ' Clearing the field makes the next AddValidationErrorNonAccount create a fresh
                ' collection instead of writing into colErrors.
                colErrors = colErrorsNonAccount
                colErrorsNonAccount = Nothing
                Exit Sub
            End If

            ' Otherwise the non-account errors are appended after the account errors, keeping
            ' their order.
            For Each vErr As ValidationError In colErrorsNonAccount
                colErrors.Add(vErr)
            Next
            ' ErrorsNonAccount returns Nothing afterwards, so a second CombineErrors call exits
            ' early and adds no duplicates.
            colErrorsNonAccount = Nothing
        Catch ex As Exception
        End Try
    End Sub


    'bClear - clear any errors we already recorded
    Public Sub AddValidationErrorNonAccount(Optional ByVal LineNo As String = "", Optional ByVal msg As String = "", Optional ByVal title As String = "", Optional ByVal bClear As Boolean = False, Optional ByVal IsHardError As Boolean = False)
        Try

            ' Created lazily because the first call, from the constructor, finds the field unset.
            If colErrorsNonAccount Is Nothing Then
                colErrorsNonAccount = New Microsoft.VisualBasic.Collection
            End If

            If bClear Then
                colErrorsNonAccount.Clear()
            End If

            ' A call with an empty message records nothing, which lets callers clear the
            ' collection alone.
            If msg = "" Then Exit Sub

            Dim vErr As New ValidationError
            vErr.LineNo = LineNo
            vErr.Msg = msg
            vErr.Title = title
            vErr.IsHardError = IsHardError
            colErrorsNonAccount.Add(vErr)

        Catch ex As Exception
        End Try
    End Sub


End Class
