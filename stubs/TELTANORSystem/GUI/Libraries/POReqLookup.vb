' Stand-in for outside code that can't be had: the framework's PO/requisition lookup controls, which search POs through the stand-in server.
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.GUI.Libraries.POReqLookup.Structures

Namespace TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations

    ''' <summary>How a PO lookup searches.</summary>
    Public Enum LOOKUP_MODE
        None = 0
        Normal = 1
    End Enum

End Namespace

Namespace TELTANORSystem.GUI.Libraries.POReqLookup

    ''' <summary>
    ''' A PO / requisition range search: PO numbers from-to, requisition numbers from-to and the fiscal years
    ''' of each. CallThisToGetRecords asks the server (GLD.GLPXCM.GENERAL 02.01) for the POs of the user's
    ''' district in the range, keeps those whose requisition is in its range, marks the notes each has (06.01),
    ''' leaves them in ReturnDataAsArray and raises NotifyComplete.
    ''' </summary>
    Public Class QSSPOReqLookup
        Inherits UserControl

        Private Shared _results As SearchLayout() = New SearchLayout() {}

        Protected WithEvents txtPOFY As New TELTANORTextBox
        Protected WithEvents txtPOFrom As New TELTANORTextBox
        Protected WithEvents txtPOTo As New TELTANORTextBox
        Protected WithEvents txtReqFY As New TELTANORTextBox
        Protected WithEvents txtReqFrom As New TELTANORTextBox
        Protected WithEvents txtReqTo As New TELTANORTextBox
        Private ReadOnly _lblPOFY As New Label With {.Text = "PO FY:", .AutoSize = True}
        Private ReadOnly _lblReqFY As New Label With {.Text = "Req FY:", .AutoSize = True}

        ''' <summary>Raised when a search has finished; the POs found are in ReturnDataAsArray.</summary>
        Public Event NotifyComplete(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            Dim y As Integer = 4
            Dim rows()() As Control = {New Control() {_lblPOFY, txtPOFY, New Label With {.Text = "PO from:", .AutoSize = True}, txtPOFrom, New Label With {.Text = "to:", .AutoSize = True}, txtPOTo},
                                       New Control() {_lblReqFY, txtReqFY, New Label With {.Text = "Req from:", .AutoSize = True}, txtReqFrom, New Label With {.Text = "to:", .AutoSize = True}, txtReqTo}}
            For Each row As Control() In rows
                Dim x As Integer = 4
                For Each c As Control In row
                    c.Location = New Point(x, y + If(TypeOf c Is Label, 3, 0))
                    If TypeOf c Is TELTANORTextBox Then
                        Dim tb As TELTANORTextBox = DirectCast(c, TELTANORTextBox)
                        tb.Width = If(tb Is txtPOFY OrElse tb Is txtReqFY, 40, 70)
                        tb.MaxLength = If(tb Is txtPOFY OrElse tb Is txtReqFY, 4, 6)
                        tb.ContentSpec = ConstantsAndStructures.TELTANORTextSpec.DigitsOnly
                        x += tb.Width + 8
                    Else
                        x += 70
                    End If
                    Controls.Add(c)
                Next
                y += 28
            Next
            txtPOFrom.Name = "txtPOFrom" : txtPOTo.Name = "txtPOTo" : txtReqFrom.Name = "txtReqFrom" : txtReqTo.Name = "txtReqTo"
            txtPOFY.Name = "txtPOFY" : txtReqFY.Name = "txtReqFY"
            Size = New Size(460, y + 4)
        End Sub

#Region "Properties"
        ''' <summary>The POs found by the last search.</summary>
        Public Shared ReadOnly Property ReturnDataAsArray As SearchLayout()
            Get
                Return _results
            End Get
        End Property

        Public Property AdvancedSearchMode As Enumerations.LOOKUP_MODE = Enumerations.LOOKUP_MODE.Normal
        Public Property AllowPDFs As Boolean
        Public Property UnpaidOnly As Boolean
#End Region

#Region "Methods"
        ''' <summary>Fills the boxes: PO fiscal year, PO from, PO to, requisition fiscal year, requisition to.</summary>
        Public Sub SetSimpleParms(ByVal poFY As String, ByVal poFrom As String, ByVal poTo As String, ByVal reqFY As String, ByVal reqTo As String)
            txtPOFY.Text = poFY : txtPOFrom.Text = poFrom : txtPOTo.Text = poTo : txtReqFY.Text = reqFY : txtReqTo.Text = reqTo
        End Sub

        ''' <summary>Reads the boxes back (same order as SetSimpleParms).</summary>
        Public Sub GetSimpleParms(ByRef poFY As String, ByRef poFrom As String, ByRef poTo As String, ByRef reqFY As String, ByRef reqTo As String)
            poFY = txtPOFY.Text : poFrom = txtPOFrom.Text : poTo = txtPOTo.Text : reqFY = txtReqFY.Text : reqTo = txtReqTo.Text
        End Sub

        ''' <summary>Hides (or shows) the fiscal-year boxes; the search then uses the user's year.</summary>
        Public Sub HideFiscalYear(ByVal hide As Boolean)
            txtPOFY.Visible = Not hide : _lblPOFY.Visible = Not hide
            txtReqFY.Visible = Not hide : _lblReqFY.Visible = Not hide
        End Sub

        ''' <summary>Empties the boxes and the results.</summary>
        Public Sub ClearControl()
            For Each tb As TELTANORTextBox In New TELTANORTextBox() {txtPOFY, txtPOFrom, txtPOTo, txtReqFY, txtReqFrom, txtReqTo}
                tb.Clear()
            Next
            _results = New SearchLayout() {}
        End Sub

        ''' <summary>Searches the POs in the ranges of <paramref name="source"/>'s boxes and raises NotifyComplete.</summary>
        Public Sub CallThisToGetRecords(ByVal source As QSSPOReqLookup, ByVal mode As Enumerations.LOOKUP_MODE)
            If source Is Nothing Then source = Me
            _results = source.Search(mode).ToArray()
            RaiseEvent NotifyComplete(Me, EventArgs.Empty)
        End Sub

        Private Function Search(ByVal mode As Enumerations.LOOKUP_MODE) As List(Of SearchLayout)
            Const REC_SIZE As Integer = 130
            Dim di As String = TELTANORNetBase.TELTANORClass.UserDiNo
            Dim fy As String = If(txtPOFY.Visible AndAlso txtPOFY.Text.Trim() <> "", Strings.Right(txtPOFY.Text.Trim(), 2), TELTANORNetBase.TELTANORClass.UserYear)
            Dim poFrom As String = If(txtPOFrom.Text.Trim() = "", "0", txtPOFrom.Text.Trim())
            Dim poTo As String = If(txtPOTo.Text.Trim() = "", If(txtPOFrom.Text.Trim() = "", "999999", poFrom), txtPOTo.Text.Trim())
            Dim parms As String = If(mode = Enumerations.LOOKUP_MODE.None, " ", "N") & Strings.Right("00" & di.Trim(), 2) & Strings.Right("00" & fy.Trim(), 2) & Strings.Right("000000" & poFrom, 6) & Strings.Right("000000" & poTo, 6)
            Dim task As New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
            Dim command As New ServerCommandInfo(task, "02", "01", "00", "N", parms)
            Dim found As New List(Of SearchLayout)
            Dim reqFrom As Long = Val(txtReqFrom.Text), reqTo As Long = If(txtReqTo.Text.Trim() = "", Long.MaxValue, CLng(Val(txtReqTo.Text)))
            For Each reply As Server.ServerReply In Server.AppServer.Current.Process(task, command)
                If reply.Header Is Nothing OrElse (reply.Header.strStatus <> "02" AndAlso reply.Header.strStatus <> "03") OrElse String.IsNullOrEmpty(reply.Info) Then Continue For
                Dim size As Integer = CInt(Val(reply.Header.strRec_Size))
                If size <= 0 Then size = REC_SIZE
                For p As Integer = 0 To reply.Info.Length - size Step size
                    Dim r As String = reply.Info.Substring(p, size).PadRight(REC_SIZE)
                    Dim s As New SearchLayout With {.District = di, .FiscalYear = fy, .PONumber = r.Substring(0, 6), .ReqNumber = r.Substring(6, 6),
                        .DateEntered = r.Substring(12, 10), .VendorNo = r.Substring(22, 6), .VendorName = r.Substring(28, 30), .Amount = r.Substring(58, 15),
                        .RemoteReq = r.Substring(73, 1), .DatePrinted = r.Substring(74, 10), .SiteNo = r.Substring(84, 4), .SiteDesc = r.Substring(88, 30),
                        .NoLines = r.Substring(118, 2), .PODate = r.Substring(120, 10)}
                    ' Notes of the PO, its requisition and its payments (kept under the PO number): 06.01 answers Y/N for each.
                    Dim keys As String = parms.Substring(1, 4) & "PO  " & s.PONumber & Space(14) & "RQ  " & s.ReqNumber & Space(14) & "PM  " & s.PONumber & Space(22)
                    Dim notes As String = Server.AppServer.Current.Process(task, New ServerCommandInfo(task, "06", "01", "00", "N", keys)).
                        Where(Function(x) x.Header IsNot Nothing AndAlso x.Header.strStatus = "02").Select(Function(x) x.Info).FirstOrDefault
                    If notes IsNot Nothing Then s.PONotesPresent = notes.StartsWith("Y") : s.RQNotesPresent = Mid(notes, 2, 1) = "Y" : s.PMNotesPresent = Mid(notes, 3, 1) = "Y"
                    Dim req As Long = CLng(Val(s.ReqNumber))
                    If (txtReqFrom.Text.Trim() = "" AndAlso txtReqTo.Text.Trim() = "") OrElse (req >= reqFrom AndAlso req <= reqTo) Then found.Add(s)
                Next
            Next
            Return found
        End Function
#End Region

    End Class

    ''' <summary>The PO search laid out on one line (PO from-to, requisition from-to), as used by the PO lookup dialog.</summary>
    Public Class TELTANORPurchaseOrderLayout
        Inherits QSSPOReqLookup

        Public Sub New()
            HideFiscalYear(True)
            Dim x As Integer = 4
            For Each c As Control In Controls
                If c.Visible Then
                    c.Top = 4 + If(TypeOf c Is Label, 3, 0)
                End If
            Next
            Dim ordered As Control() = Controls.Cast(Of Control)().Where(Function(c) Not (c Is txtPOFY OrElse c Is txtReqFY) AndAlso Not (TypeOf c Is Label AndAlso (c.Text.Contains("FY")))).ToArray()
            For Each c As Control In ordered
                c.Left = x
                x += If(TypeOf c Is Label, 70, c.Width + 8)
            Next
            Size = New Size(x + 4, 30)
        End Sub
    End Class

End Namespace
