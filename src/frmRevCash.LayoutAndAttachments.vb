' Part of the revenue-cash form: it lays out the batch-header controls, closes the form when its
' record is deleted elsewhere, and opens attachments for the current RC number. The attachment
' handler reads the RC number, the user's district number and the year from the form. A security
' flag then chooses between an external launch tool and a modal attachments dialog. For the
' dialog, the file-size limit and a Boolean flag come from fixed-width user security strings.
Imports System.Data.OleDb
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.CalendarFunctions
Imports TELTANORSystem.MsgBoxFunctions.QueMsgBox
Imports TELTANORSystem.ModGlobal
Imports TELTANORSystem.CommonDBFunctions
Imports TELTANORSystem.CommonReportingFunctions
Imports TELTANORSystem.TELTANORNetBase.DateTimeAndCalendarClass
Imports TELTANORSystem.DataTypeConversionFunctions
Imports TELTANORSystem.DBDataTransfer
Imports TELTANORSystem.FileAccessFunctions
Imports TELTANORSystem.FormattingColoringFunctions
Imports TELTANORSystem.StringHandlingFunctions
Imports TELTANORSystem.WCFServices.Wrappers
Imports System.ServiceModel

Partial Public Class frmRevCash
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Region "Methods for Form Logic"


    Private Sub SetLefts()

        Try
            ' Controls are chained left to right from the combo's right edge. For example, a combo
            ' at Left 10 and Width 100 puts the label at 110; a label Width of 50 then puts
            ' qlPaymentDue at 160.
            Dim left As Integer = qcbBatchNumber.Left + qcbBatchNumber.Width
            UcBatchInfoLabel1.Left = left
            left = left + UcBatchInfoLabel1.Width
            qlPaymentDue.Left = left
            left = left + qlPaymentDue.Width
            qdpPaymentDue.Left = left

        Catch ex As Exception

        End Try


    End Sub


#End Region

    Public Sub CheckDeletedRC(yr As String, rcno As String)
        Try
            ' The form only closes when it is not adding, its numeric RC number equals rcno and
            ' the loaded record's year equals yr.
            If _mode = DATA_FORM_MODE.ADD_RECORD Then Return   'Nothing to delete--in process of adding

            If Not IsNumeric(qtbTNXNo.Text) Then Return
            If qtbTNXNo.Text <> rcno Then Return

            If _RCData._RevCashRCHeaderData.RevCashRCHeader.YrNo = yr Then
                ' The dirty flag and the mode are reset before Close, so the form closes in a
                ' no-data state.
                Call ClearDirtyFlag()
                Call SetFormMode(DATA_FORM_MODE.NO_DATA)
                Me.Close()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Enum AccountRowStatus
        NoAccount = 0
        PartialAccount = 1
        FullAccount = 2
    End Enum

    Private Sub tsbAttachments_Click(sender As Object, e As EventArgs) Handles tsbAttachments.Click, tsmAttachments.Click

        Dim rcNo As String = String.Empty

        Try
            rcNo = qtbTNXNo.Text
        Catch ex As Exception

        End Try

        ' The RC number comes from the transaction number box, and a blank value stops the handler
        ' with a status message.
        If String.IsNullOrWhiteSpace(rcNo) Then
            DisplayStatus("The RC # could not be resolved.")
            Exit Sub
        End If

        Dim diNo As String = TELTANORClass.UserDiNo
        Dim year As String = qtbFY.Text

        ' A blank fiscal year box falls back to the user's current year.
        If String.IsNullOrWhiteSpace(year) Then
            year = TELTANORClass.UserYear
        End If

        If Not UserSecurityManager.USERSEC_ATCHNEW.UseAPIAttachments Then
            AttachmentsManager.LaunchAttachmentTool(TELTANORSystem.WCFServices.Wrappers.MarshallerObjects.AttachmentDocType.RC, diNo, year, rcNo)
        Else
            Dim parmsfs As New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim existing As List(Of TELTANORSystem.ModGlobal.AttachmemtParms) = New List(Of TELTANORSystem.ModGlobal.AttachmemtParms)
            Dim parms As New TELTANORSystem.ModGlobal.AttachmemtParms
            parms = New TELTANORSystem.ModGlobal.AttachmemtParms
            parms.DocType = "RC"
            parms.DocRef = rcNo
            parmsfs.Add(parms)
            ' The existing list gets a size-limit entry only when attachments are editable;
            ' otherwise it stays empty.
            If attachmentinfo.IsReadOnly Then
            Else
                ' Padding to 72 characters keeps Mid(…, 1, 6) valid even when the returned string
                ' is shorter.
                Dim strFSRstX70 As String = TELTANORClass.ProcessRequestForUSERSEC("ATTCHFS", 1, 70).PadRight(72, " ")
                Dim strFSRstPerX70 As String = TELTANORClass.ProcessRequestForUSERSEC("ATTFSRC", 1, 70).PadRight(72, " ")
                Dim parms1 As New TELTANORSystem.ModGlobal.AttachmemtParms
                parms1.DocType = "RC"
                parms1.DocRef = rcNo
                ' A non-blank per-user size wins, and the general size is used only if it is
                ' numeric. For example, a blank per-user field and a general "5000" give DocSize
                ' "5000".
                If Mid(strFSRstPerX70, 1, 6).Trim <> "" Then   'use user specific if less than max file size
                    parms1.DocSize = Mid(strFSRstPerX70, 1, 6).Trim
                ElseIf IsNumeric(Mid(strFSRstX70, 1, 6).Trim) Then
                    parms1.DocSize = Mid(strFSRstX70, 1, 6).Trim
                End If
                existing.Add(parms1)
            End If

            Dim strSUX70 As String = TELTANORClass.ProcessRequestForUSERSEC("ATCHSU", 1, 70).PadRight(72, " ")

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Convert.ToInt32 throws on a non-numeric district or year, and this code is outside
            ' any Try. The first ATCHSU character "Y" sets the Boolean argument.
            Dim formattachments As New TELTANORSystem.frmAttachments(TELTANORClass.UserName, Convert.ToInt32(diNo), CurrentDistRecord.Name, Convert.ToInt32(year), parmsfs, "APY", CBool(Mid(strSUX70, 1, 1) = "Y"), True, existing)
            ' The dialog is modal and is disposed once it closes.
            formattachments.ShowDialog()
            formattachments.Dispose()

        End If

    End Sub


End Class
