Imports TELTANORSystem.TELTANORNetBase

Public Class AttachmentProcessing

    ''' <summary>
    ''' Progress window for downloads. RetrieveFile discards it and builds a new one on every call,
    ''' and ProcessRetrieveFile updates it as records arrive.
    ''' </summary>
    Private _frmViewFilesProgress As New frmViewFilesProgress

    Private m_AppID As String = ""
    ''' <summary>
    ''' Holds one table that SetupDataSetForAttachmentRecords adds without a name. The DataSet
    ''' therefore names it "Table1", the name the lookup code uses to reach it.
    ''' </summary>
    Private m_Attachment_DataSet As New DataSet()
    Private m_CompressedFlag As String = ""
    Private m_DBError As String = ""
    Private m_DBErrorNum As Integer = -1
    Private m_DBHadError As Boolean = False
    Private m_DocID As String = ""
    Private m_DocumentType As String = ""
    Private m_District As String = ""
    ''' <summary>
    ''' While it stays at the zero date, AttachmentLookupDataToString leaves the matching ten
    ''' request positions blank; the same holds for the start date below.
    ''' </summary>
    Private m_EndUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
    Private m_FileData As String = ""
    Private m_FileDesc As String = ""
    ''' <summary>
    ''' Expected number of download records, read from the downloaded header. PercentComplete
    ''' divides by it.
    ''' </summary>
    Private m_FileEstimate As Integer = 0
    Private m_FileNumber As String = ""
    Private m_FileReceived As Boolean = False
    Private m_FileReceivedCount As Integer = 0
    ''' <summary>
    ''' Downloaded file content in arrival order, one element per record. AddFileString grows it,
    ''' FileAsString joins it, and a download status "01" erases it.
    ''' </summary>
    Private m_FileRecords() As String = Nothing
    Private m_FileSize As Integer = 0
    Private m_FileString As String = ""
    Private m_FileType As String = ""
    ''' <summary>
    ''' RetrieveFile sets this so that ProcessRetrieveFile reads the first record it receives as the
    ''' file header rather than as content.
    ''' </summary>
    Private m_FirstReturn As Boolean = False
    Private _holdEstimate As Integer
    ''' <summary>
    ''' Busy flag shared by every server request in this class. Each request sets it before sending
    ''' and spins until a reply handler or HandleTimeout clears it, so only one request waits at a
    ''' time.
    ''' </summary>
    Private m_IsViewFilesProcessing As Boolean = False
    Private m_Key As String = ""
    Private m_mySocket As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    ''' <summary>
    ''' Count of download records handled, header included. It is the numerator of the progress
    ''' percentage.
    ''' </summary>
    Private m_NumOfReturns As Integer = 0
    Private m_PrevPercent As Integer = 0
    Private m_RecordCount As Integer = 0
    Private m_RecordType As String = ""
    Private m_RecordKey As String = ""
    Private m_RecordValue As String = ""
    Private m_StartUploadDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
    Private m_TranHasFiles As Boolean = False
    Private m_TranFilesCount As Integer = 0
    ''' <summary>
    ''' Chooses which record layout UpdateDataToString builds. AttachmentUpdated moves it through
    ''' Header, Data and Finalize in that order.
    ''' </summary>
    Private m_UpdateMode As UpdateModeType = UpdateModeType.Header
    Private m_Year As String = ""

    ''' <summary>
    ''' The table is built at construction so that "Table1" exists before any lookup reply adds rows
    ''' to it.
    ''' </summary>
    Public Sub New()

        SetupDataSetForAttachmentRecords()

    End Sub


    Public Property AppID() As String
        Get
            Return m_AppID
        End Get
        Set(ByVal Value As String)
            m_AppID = Value
        End Set
    End Property

    ''' <summary>
    ''' A replacement DataSet must hold a table named "Table1" with the same columns, since the
    ''' lookup code addresses it by that name.
    ''' </summary>
    Public Property Attachment_DataSet() As DataSet
        Get
            Return m_Attachment_DataSet
        End Get
        Set(ByVal Value As DataSet)
            m_Attachment_DataSet = Value
        End Set
    End Property

    Public Property CompressedFlag() As String
        Get
            Return m_CompressedFlag
        End Get
        Set(ByVal Value As String)
            m_CompressedFlag = Value
        End Set
    End Property

    Public Property DBError() As String
        Get
            Return m_DBError
        End Get
        Set(ByVal Value As String)
            m_DBError = Value
        End Set
    End Property

    Public Property DBErrorNum() As Integer
        Get
            Return m_DBErrorNum
        End Get
        Set(ByVal Value As Integer)
            m_DBErrorNum = Value
        End Set
    End Property

    Public Property DBHadError() As Boolean
        Get
            Return m_DBHadError
        End Get
        Set(ByVal Value As Boolean)
            m_DBHadError = Value
        End Set
    End Property

    Public Property DocID() As String
        Get
            Return m_DocID
        End Get
        Set(ByVal Value As String)
            m_DocID = Value
        End Set
    End Property

    Public Property DocumentType() As String
        Get
            Return m_DocumentType
        End Get
        Set(ByVal Value As String)
            m_DocumentType = Value
        End Set
    End Property

    Public Property District() As String
        Get
            Return m_District
        End Get
        Set(ByVal Value As String)
            m_District = Value
        End Set
    End Property

    Public Property EndUploadDate() As Date
        Get
            Return m_EndUploadDate
        End Get
        Set(ByVal Value As Date)
            m_EndUploadDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw content to upload. RecordAsArray cuts it into 128-character pieces.
    ''' </summary>
    Public Property FileData() As String
        Get
            Return m_FileData
        End Get
        Set(ByVal Value As String)
            m_FileData = Value
        End Set
    End Property

    Public Property FileDesc() As String
        Get
            Return m_FileDesc
        End Get
        Set(ByVal Value As String)
            m_FileDesc = Value
        End Set
    End Property

    Public Property FileEstimate() As Integer
        Get
            Return m_FileEstimate
        End Get
        Set(ByVal Value As Integer)
            m_FileEstimate = Value
        End Set
    End Property

    Public Property FileNumber() As String
        Get
            Return m_FileNumber
        End Get
        Set(ByVal Value As String)
            m_FileNumber = Value
        End Set
    End Property

    Public Property FileReceived() As Boolean
        Get
            Return m_FileReceived
        End Get
        Set(ByVal Value As Boolean)
            m_FileReceived = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to the record count of a lookup reply and lowered by one after each successful delete.
    ''' </summary>
    Public Property FileReceivedCount() As Integer
        Get
            Return m_FileReceivedCount
        End Get
        Set(ByVal Value As Integer)
            m_FileReceivedCount = Value
        End Set
    End Property

    Public Property FileRecords() As String()
        Get
            Return m_FileRecords
        End Get
        Set(ByVal Value As String())
            m_FileRecords = Value
        End Set
    End Property

    Public Property FileSize() As Integer
        Get
            Return m_FileSize
        End Get
        Set(ByVal Value As Integer)
            m_FileSize = Value
        End Set
    End Property

    Public Property FileString() As String
        Get
            Return m_FileString
        End Get
        Set(ByVal Value As String)
            m_FileString = Value
        End Set
    End Property

    Public Property FileType() As String
        Get
            Return m_FileType
        End Get
        Set(ByVal Value As String)
            m_FileType = Value
        End Set
    End Property

    Public Property FirstReturn() As Boolean
        Get
            Return m_FirstReturn
        End Get
        Set(ByVal Value As Boolean)
            m_FirstReturn = Value
        End Set
    End Property

    Public Property IsViewFilesProcessing() As Boolean
        Get
            Return m_IsViewFilesProcessing
        End Get
        Set(ByVal Value As Boolean)
            m_IsViewFilesProcessing = Value
        End Set
    End Property

    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property

    Public Property NumOfReturns() As Integer
        Get
            Return m_NumOfReturns
        End Get
        Set(ByVal Value As Integer)
            m_NumOfReturns = Value
        End Set
    End Property

    Public Property PrevPercent() As Integer
        Get
            Return m_PrevPercent
        End Get
        Set(ByVal Value As Integer)
            m_PrevPercent = Value
        End Set
    End Property

    Public Property RecordCount() As Integer
        Get
            Return m_RecordCount
        End Get
        Set(ByVal Value As Integer)
            m_RecordCount = Value
        End Set
    End Property

    Public Property RecordKey() As String
        Get
            Return m_RecordKey
        End Get
        Set(ByVal Value As String)
            m_RecordKey = Value
        End Set
    End Property

    Public Property RecordType() As String
        Get
            Return m_RecordType
        End Get
        Set(ByVal Value As String)
            m_RecordType = Value
        End Set
    End Property

    Public Property RecordValue() As String
        Get
            Return m_RecordValue
        End Get
        Set(ByVal Value As String)
            m_RecordValue = Value
        End Set
    End Property

    Public Property StartUploadDate() As Date
        Get
            Return m_StartUploadDate
        End Get
        Set(ByVal Value As Date)
            m_StartUploadDate = Value
        End Set
    End Property

    Public Property TranHasFiles() As Boolean
        Get
            Return m_TranHasFiles
        End Get
        Set(ByVal Value As Boolean)
            m_TranHasFiles = Value
        End Set
    End Property

    Public Property TranFilesCount() As Integer
        Get
            Return m_TranFilesCount
        End Get
        Set(ByVal Value As Integer)
            m_TranFilesCount = Value
        End Set
    End Property

    Public Property Year() As String
        Get
            Return m_Year
        End Get
        Set(ByVal Value As String)
            m_Year = Value
        End Set
    End Property

    ''' <summary>
    ''' Splits FileData into consecutive 128-character pieces, with a shorter last piece when the
    ''' length is not a multiple of 128; 300 characters give pieces of 128, 128 and 44. Mid is
    ''' 1-based, so the start is 1. An empty FileData skips the loop and returns Nothing rather than
    ''' an empty array.
    ''' </summary>
    Public Function RecordAsArray() As String()
        Dim strReturn() As String = Nothing
        Dim intNextStart As Integer = 1
        Dim intIndex As Integer = -1
        Dim intLen As Integer = Len(FileData)
        Do While intNextStart <= intLen
            intIndex = intIndex + 1
            ReDim Preserve strReturn(intIndex)
            ' Taken when at least one character lies beyond this piece. Otherwise the else branch
            ' takes what remains, which is never more than 128 characters, so an exact
            ' 128-character tail also lands there.
            If intNextStart + 128 <= intLen Then
                strReturn(intIndex) = Mid(FileData, intNextStart, 128)
                intNextStart = intNextStart + 128
            Else
                strReturn(intIndex) = Mid(FileData, intNextStart, intLen - intNextStart + 1)
                intNextStart = intLen + 1
            End If
        Loop

        'return the updated string array
        RecordAsArray = strReturn

    End Function

    ''' <summary>
    ''' Builds the fixed-width request for the current m_UpdateMode. Used as a statement, Mid$
    ''' overwrites characters in place and never changes the string length. Each field is therefore
    ''' padded to its width first, a longer value is cut at its width, and the blank string fixes
    ''' the total length.
    ''' </summary>
    Public Function UpdateDataToString() As String

        Dim strReturn As String = ""

        If m_UpdateMode = UpdateModeType.Header Then

            Try
                ' Header layout: "H" at 1, then the district zero-padded to 3 at 2 and the year at
                ' 5. AppID, document type, key, description, file type and compressed flag follow
                ' at 9, 15, 21, 41, 101 and 105. The rest stays blank to 201 characters.
                strReturn = strReturn.PadRight(201, " ")
                Mid$(strReturn, 1, 1) = "H"

                Mid$(strReturn, 2, 3) = District.PadLeft(3, "0")
                ' Year is not padded. A shorter value leaves the remaining positions as spaces,
                ' and a longer one is cut to four characters.
                Mid$(strReturn, 5, 4) = Year
                Mid$(strReturn, 9, 6) = AppID.PadRight(6, " ")
                Mid$(strReturn, 15, 6) = DocumentType.PadRight(6, " ")
                Mid$(strReturn, 21, 20) = Key.PadRight(20, " ")
                Mid$(strReturn, 41, 60) = FileDesc.PadRight(60, " ")
                Mid$(strReturn, 101, 4) = FileType.PadRight(4, " ")
                Mid$(strReturn, 105, 1) = CompressedFlag.PadRight(1, " ")

            Catch ex As Exception

            End Try
        End If

        If m_UpdateMode = UpdateModeType.Data Then

            Try
                ' Data layout: "D" at 1, a two-digit record count at 2, and at 202 the block of up
                ' to 50 packed 132-character records built by AttachmentUpdated (50 × 132 = 6600).
                ' The total length is 7168.
                strReturn = strReturn.PadRight(7168, " ")
                Mid$(strReturn, 1, 1) = "D"

                Mid$(strReturn, 2, 2) = RecordCount.ToString.PadLeft(2, "0")
                Mid$(strReturn, 202, 6600) = RecordValue.PadRight(6600, " ")

            Catch ex As Exception

            End Try

        End If

        If m_UpdateMode = UpdateModeType.Finalize Then

            Try
                ' Finalize carries only the "F" marker in an otherwise blank 201-character record.
                strReturn = strReturn.PadRight(201, " ")
                Mid$(strReturn, 1, 1) = "F"
            Catch ex As Exception

            End Try

        End If

        UpdateDataToString = strReturn

    End Function

    ''' <summary>
    ''' Builds the 98-character download request. District goes at 1, year at 4, DocID at 8, AppID
    ''' at 17, RecordType at 23 and RecordKey at 29, with the remaining positions blank.
    ''' </summary>
    Public Function RetreiveFileDataToString() As String

        Dim strReturn As String = ""

        Try

            strReturn = strReturn.PadRight(98, " ")

            Mid$(strReturn, 1, 3) = District.PadLeft(3, "0")
            Mid$(strReturn, 4, 4) = Year

            Mid$(strReturn, 8, 9) = DocID.PadRight(9, " ")
            Mid$(strReturn, 17, 6) = AppID.PadRight(6, " ")
            Mid$(strReturn, 23, 6) = RecordType.PadRight(6, " ")
            Mid$(strReturn, 29, 20) = RecordKey.PadRight(20, " ")

        Catch ex As Exception

        End Try

        RetreiveFileDataToString = strReturn

    End Function

    ''' <summary>
    ''' Builds the 30-character delete request. Only DocID, in the first nine positions, is filled.
    ''' </summary>
    Public Function DeleteDataToString() As String

        Dim strReturn As String = ""

        Try
            strReturn = strReturn.PadRight(30, " ")

            Mid$(strReturn, 1, 9) = DocID.PadRight(9, " ")

        Catch ex As Exception

        End Try

        DeleteDataToString = strReturn

    End Function

    ''' <summary>
    ''' Builds the 113-character lookup request. District is trimmed before zero padding here, so "
    ''' 7" becomes "007". The upload dates are written at 44 and 54 only when set.
    ''' </summary>
    Public Function AttachmentLookupDataToString() As String

        Dim strReturn As String = ""
        Try

            strReturn = strReturn.PadRight(113, " ")

            Mid$(strReturn, 1, 3) = Trim(District).PadLeft(3, "0")
            Mid$(strReturn, 4, 4) = Year
            Mid$(strReturn, 8, 6) = AppID.PadRight(6, " ")
            Mid$(strReturn, 14, 6) = DocumentType.PadRight(6, " ")
            Mid$(strReturn, 20, 20) = Key.PadRight(20, " ")
            Mid$(strReturn, 40, 4) = FileType.PadRight(4, " ")

            If Not isZeroDate(StartUploadDate) Then
                Mid$(strReturn, 44, 10) = getMMDDYYYYDateFromDate(StartUploadDate)
            End If
            If Not isZeroDate(EndUploadDate) Then
                Mid$(strReturn, 54, 10) = getMMDDYYYYDateFromDate(EndUploadDate)
            End If

        Catch ex As Exception

        End Try

        AttachmentLookupDataToString = strReturn

    End Function

    ''' <summary>
    ''' Name for the local copy of a download, built from the DocID and FileType that the downloaded
    ''' header sets.
    ''' </summary>
    Public Function FileName() As String
        FileName = DocID & "." & FileType
    End Function

    ''' <summary>
    ''' Joins all downloaded records in order. Returns an empty string when nothing has been
    ''' received.
    ''' </summary>
    Public Function FileAsString() As String
        Dim sb As New System.Text.StringBuilder
        Dim x As Integer

        If IsNothing(FileRecords) Then
            FileAsString = ""
        Else

            For x = 0 To UBound(FileRecords)
                sb.Append(FileRecords(x))
            Next
            FileAsString = sb.ToString()
        End If

    End Function

    ''' <summary>
    ''' Rounds the share of the estimate to a whole percent. With FileEstimate 8 and 3 records, 3 /
    ''' 8 * 100 = 37.5, plus 0.5 gives 38. The division is done in Double, so a FileEstimate of 0
    ''' gives infinity or NaN and the conversion to Int32 throws OverflowException.
    ''' </summary>
    Public Function PercentComplete(ByVal pRecCount As Integer) As Integer
        PercentComplete = CType(((pRecCount / FileEstimate) * 100) + 0.5, System.Int32)
    End Function

    ''' <summary>
    ''' Appends one record, creating a one-element array on the first call. ReDim Preserve copies
    ''' the array on every call, so a download of n records makes n copies.
    ''' </summary>
    Public Sub AddFileString(ByVal pData As String)

        Try
            If IsNothing(m_FileRecords) Then
                ReDim m_FileRecords(0)
                m_FileRecords(0) = pData
            Else
                Dim x As Integer
                x = UBound(m_FileRecords) + 1
                ReDim Preserve m_FileRecords(x)
                m_FileRecords(x) = pData
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the single table of string columns that AddAttachmentToDataset fills from lookup
    ''' records. Because the table has no name, adding it to the DataSet assigns the default name
    ''' "Table1". If any step throws, the DataSet becomes Nothing and later row additions fail
    ''' inside their own Try blocks.
    ''' </summary>
    Private Sub SetupDataSetForAttachmentRecords()

        Dim table As System.Data.DataTable
        Dim column As System.Data.DataColumn

        table = New System.Data.DataTable
        Try

            m_Attachment_DataSet = New DataSet

            column = New DataColumn()
            column.ColumnName = "gDocType"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gDocID"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gDocDate"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gKey"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gDescription"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gFileType"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gUploadDate"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gTimesViewed"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gLastUser"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gLastUserDate"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gLastUserTime"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "gDistrict"
            column.DataType = System.Type.GetType("System.String")
            table.Columns.Add(column)

            table.AcceptChanges()
            m_Attachment_DataSet.Tables.Add(table)

        Catch ex As Exception
            m_Attachment_DataSet = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Parses one fixed-width lookup record into a new row, trimming each field. DocID is at 1–9,
    ''' document date 10–19, key 20–39, description 40–99, file type 100–103 and upload date
    ''' 104–113. Then come view count 114–117, last user 118–147, last user date 148–157, time
    ''' 158–162 and district 163–165. Document type comes from the DocumentType property, not from
    ''' the record. Any failure drops the record without notice.
    ''' </summary>
    Public Sub AddAttachmentToDataset(ByVal pData As String)

        Try
            Dim row As System.Data.DataRow

            row = m_Attachment_DataSet.Tables("Table1").NewRow()

            row("gDocType") = DocumentType.Trim

            row("gDocID") = Mid$(pData, 1, 9).Trim
            row("gDocDate") = Mid$(pData, 10, 10).Trim
            row("gKey") = Mid$(pData, 20, 20).Trim
            row("gDescription") = Mid$(pData, 40, 60).Trim
            row("gFileType") = Mid$(pData, 100, 4).Trim
            row("gUploadDate") = Mid$(pData, 104, 10).Trim
            row("gTimesViewed") = Mid$(pData, 114, 4).Trim
            row("gLastUser") = Mid$(pData, 118, 30).Trim
            row("gLastUserDate") = Mid$(pData, 148, 10).Trim
            row("gLastUserTime") = Mid$(pData, 158, 5).Trim
            row("gDistrict") = Mid$(pData, 163, 3).Trim

            m_Attachment_DataSet.Tables("Table1").Rows.Add(row)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' This function sends the request to the AA to DELETE a file attached to a record.
    ''' </summary>
    Friend Function DeleteFile() As Boolean
        ' Sends the delete request and blocks until ProcessDeleteFile or HandleTimeout clears the
        ' busy flag. Returns True when no error was recorded.
        Dim stemp As String

        DBError = ""
        DBHadError = False

        'build data to be passed to the AA
        stemp = DeleteDataToString()

        'set up the web service handler function
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop
        ' The loop above waits out any request still in flight, because all requests share this
        ' flag and the callback's events. Setting the flag before sending keeps the wait loop
        ' below from ending before a reply arrives.
        m_IsViewFilesProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        ' Both handlers are attached only for this request. The reply handler ignores messages
        ' whose command and option differ from the "14" and "04" sent here.
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Define the command information and send the command
        m_mySocket = EntryPoint._MySocketProxy
        m_mySocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        m_mySocket.CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(m_mySocket.TaskInfo, "14", "04", "00", "N", stemp)
        ' The reply comes through NotifyProcessCommand. The loop below keeps the message loop
        ' running with Application.DoEvents until the handler or HandleTimeout clears the flag.
        m_mySocket.SendCommand(m_mySocket.TaskInfo, m_mySocket.CommandInfo)

        'Wait until we have gotten a reply from the server.
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop

        'Remove these handlers so they don't get called again on a subsequent call.
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        ' The received-file count is lowered only when no error was recorded, so a failed delete
        ' leaves it unchanged.
        If m_DBHadError = False Then
            FileReceivedCount = FileReceivedCount - 1
        End If
        DeleteFile = m_DBHadError = False

    End Function

    ''' <summary>
    ''' This subroutine will process the web socket to delete a file record.
    ''' </summary>
    Private Sub ProcessDeleteFile(ByVal sender As Object,
                                   ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                   ByVal strInfo As String,
                                   ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)


        ' Acts only on replies for command "14" option "04". Status "03" ends the wait as a
        ' success. Status "04" and any unknown status store strInfo as the error and end the wait,
        ' while "01" and "02" keep waiting.
        Dim intNum_Recs As Integer
        Dim intRec_Size As Integer
        Dim strStatus As String


        If MH.strCmd = "14" And MH.strOption = "04" Then
            intRec_Size = MH.strRec_Size
            intNum_Recs = MH.strNum_Recs
            strStatus = MH.strStatus
            Select Case strStatus
                Case "01" 'Data Start Of Message
                    m_IsViewFilesProcessing = True
                Case "02" ' Data Start and Last
                    m_IsViewFilesProcessing = True
                Case "03" 'data last
                    m_IsViewFilesProcessing = False
                Case "04"
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
                Case Else
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Downloads the file selected by District, Year, DocID, AppID, RecordType and RecordKey. The
    ''' counters and m_FirstReturn are reset first so that the header is read from the first record.
    ''' The progress form is shown before sending and closed after the wait, on error or timeout
    ''' too. Returns True when no error was recorded, with the content in FileRecords.
    ''' </summary>
    Friend Function RetrieveFile() As Boolean

        Dim stemp As String

        DBError = ""
        DBHadError = False

        m_NumOfReturns = 0
        m_PrevPercent = 0
        m_FirstReturn = True

        _frmViewFilesProgress = Nothing
        _frmViewFilesProgress = New frmViewFilesProgress
        _frmViewFilesProgress.SetFormCaption("Downloading File")
        _frmViewFilesProgress.Show()
        _frmViewFilesProgress.CenterForm()
        _frmViewFilesProgress.UpdateStatusPercent(0)

        stemp = RetreiveFileDataToString()

        'set up the web service handler function
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop
        ' Same wait-then-claim order as DeleteFile, so this download does not start while another
        ' request is waiting.
        m_IsViewFilesProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Define the command information and send the command
        m_mySocket = EntryPoint._MySocketProxy
        m_mySocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Option "02" must match the check in ProcessRetrieveFile, or every reply is ignored and
        ' the wait ends only through HandleTimeout.
        m_mySocket.CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(m_mySocket.TaskInfo, "14", "02", "00", "N", stemp)
        m_mySocket.SendCommand(m_mySocket.TaskInfo, m_mySocket.CommandInfo)

        'Wait until we have gotten a reply from the server.
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop
        _frmViewFilesProgress.CloseForm()

        'Remove these handlers so they don't get called again on a subsequent call..
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        RetrieveFile = m_DBHadError = False

    End Function

    ''' <summary>
    ''' strInfo holds intNum_Recs records of intRec_Size characters laid end to end, cut with Mid$
    ''' from a running 1-based start. Status "01" erases earlier content, each "02" message appends,
    ''' and "03" ends the wait; "04" or an unknown status records the error.
    ''' </summary>
    Private Sub ProcessRetrieveFile(ByVal sender As Object,
                                   ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                   ByVal strInfo As String,
                                   ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim z As Integer
        Dim intNum_Recs As Integer
        Dim intRec_Size As Integer
        Dim strStatus As String

        If MH.strCmd = "14" And MH.strOption = "02" Then
            intRec_Size = MH.strRec_Size
            intNum_Recs = MH.strNum_Recs
            strStatus = MH.strStatus
            Select Case strStatus
                Case "01" 'Data Start Of Message
                    m_IsViewFilesProcessing = True
                    Erase m_FileRecords
                Case "02" ' Data Start and Last
                    Try
                        'Only update progress bar every one percent drawing to the screen
                        m_IsViewFilesProcessing = True

                        Dim recordStart As Integer = 1
                        For z = 1 To intNum_Recs
                            ' Only the first record of the whole download is the header, not the
                            ' first of each message. m_FirstReturn is cleared after it, so every
                            ' later record in this and following messages is content. A header
                            ' that is the last record of its message has trailing spaces trimmed.
                            If m_FirstReturn = True Then
                                If z = intNum_Recs Then
                                    Me.AddHeaderInformation(Mid$(strInfo, recordStart, intRec_Size).TrimEnd(" "c))
                                Else
                                    Me.AddHeaderInformation(Mid$(strInfo, recordStart, intRec_Size))
                                End If
                                m_FirstReturn = False
                            Else
                                ' For these four types, the last record of each message has
                                ' trailing spaces removed. Other types keep every record at full
                                ' length, padding included. The comparison is case-sensitive
                                ' against the trimmed header file type.
                                If m_FileType = "DOC" Or
                           m_FileType = "DOCX" Or
                           m_FileType = "XLS" Or
                           m_FileType = "XLSX" Then
                                    If z = intNum_Recs Then
                                        AddFileString(Mid$(strInfo, recordStart, intRec_Size).TrimEnd(" "c))
                                    Else
                                        AddFileString(Mid$(strInfo, recordStart, intRec_Size))
                                    End If
                                Else
                                    AddFileString(Mid$(strInfo, recordStart, intRec_Size))
                                End If
                            End If
                            ' The header also counts toward m_NumOfReturns. The bar is redrawn
                            ' only when the whole percentage changes: with FileEstimate 200, each
                            ' record adds half a percent, so the bar changes about every second
                            ' record.
                            m_NumOfReturns = m_NumOfReturns + 1
                            If Not (PrevPercent = PercentComplete(m_NumOfReturns)) Then
                                _frmViewFilesProgress.UpdateStatusPercent(PercentComplete(m_NumOfReturns))
                                m_PrevPercent = PercentComplete(m_NumOfReturns)
                            End If
                            m_DBHadError = False
                            ' Advances to the next record in strInfo. With a record size of 128,
                            ' the second record starts at 129.
                            recordStart = recordStart + intRec_Size
                        Next
                    Catch ex As Exception
                    End Try
                ' An exception while parsing, such as from PercentComplete when FileEstimate is 0,
                ' skips the rest of that message. The busy flag stays set, so the wait goes on.
                Case "03" 'data last
                    m_IsViewFilesProcessing = False
                Case "04"
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
                Case Else
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other requests, this one does not first wait for an earlier request to clear the
    ''' flag. It returns m_DBHadError itself, so True means the lookup failed. Results go into
    ''' "Table1" of Attachment_DataSet and into FileReceived and FileReceivedCount.
    ''' </summary>
    Friend Function CheckForAttachments() As Boolean

        Dim stemp As String

        DBError = ""
        DBHadError = False

        stemp = AttachmentLookupDataToString()

        'set up the web service handler function
        m_IsViewFilesProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Define the command information and send the command
        m_mySocket = EntryPoint._MySocketProxy
        m_mySocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        ' Option "01" pairs with the check in ProcessCheckForAttachments.
        m_mySocket.CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(m_mySocket.TaskInfo, "14", "01", "00", "N", stemp)
        m_mySocket.SendCommand(m_mySocket.TaskInfo, m_mySocket.CommandInfo)

        'Wait until we have gotten a reply from the server.
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop

        'Remove these handlers so they don't get called again on a subsequent call..
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        CheckForAttachments = m_DBHadError

    End Function

    Private Sub ProcessCheckForAttachments(ByVal sender As Object,
                                   ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                   ByVal strInfo As String,
                                   ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim intNum_Recs As Integer
        Dim intRec_Size As Integer
        Dim strStatus As String
        Dim z As Integer

        ' Status "01" clears the table before any rows arrive. Each "02" message sets
        ' FileReceivedCount to that message's own record count. With two "02" messages of 5 and 3
        ' records, the table holds 8 rows but the count is 3.
        If MH.strCmd = "14" And MH.strOption = "01" Then
            intRec_Size = MH.strRec_Size
            intNum_Recs = MH.strNum_Recs
            strStatus = MH.strStatus
            Select Case strStatus
                Case "01" 'Data Start Of Message
                    m_IsViewFilesProcessing = True
                    Me.Attachment_DataSet.Tables("Table1").Rows.Clear()
                Case "02" ' Data Start and Last
                    Try
                        m_IsViewFilesProcessing = True
                        Dim recordStart As Integer = 1
                        m_FileReceivedCount = intNum_Recs
                        For z = 1 To intNum_Recs
                            ' Once set to True here, FileReceived is put back to False only
                            ' through its property setter.
                            m_FileReceived = True
                            AddAttachmentToDataset(Mid$(strInfo, recordStart, intRec_Size))
                            m_DBHadError = False
                            recordStart = recordStart + intRec_Size
                        Next
                    Catch ex As Exception
                    End Try
                Case "03" 'data last
                    m_IsViewFilesProcessing = False
                Case "04"
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
                Case Else
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uploads FileData in three phases through UpdateAttachments: a header record, data records of
    ''' up to 50 pieces each, then a finalize record. Any failed send returns False at once. On
    ''' success, DocID takes the document number from the server's reply and a message box reports
    ''' it. An empty FileData makes RecordAsArray return Nothing, so UBound throws after the header
    ''' was sent and the Catch returns False.
    ''' </summary>
    Friend Function AttachmentUpdated() As Boolean
        Try

            m_UpdateMode = UpdateModeType.Header
            If Not UpdateAttachments() Then Return False

            m_UpdateMode = UpdateModeType.Data
            Dim stemp() As String = Me.RecordAsArray

            m_RecordCount = 0
            m_RecordValue = ""
            Dim z As Integer
            Dim strData As String
            For z = 0 To UBound(stemp)
                m_RecordCount = m_RecordCount + 1
                ' Each 132-character record is a four-digit piece length followed by the piece
                ' padded to 128. The last piece of a 300-character file becomes "0044", its 44
                ' characters and 84 spaces.
                strData = Len(stemp(z)).ToString.PadLeft(4, "0")
                Dim holdData As String = ""
                holdData = holdData.PadRight(132, " ")
                Mid(holdData, 1, 4) = strData
                Mid(holdData, 5, 128) = stemp(z).PadRight(128, " ")
                m_RecordValue = m_RecordValue + holdData
                'build records until we have 50.
                If m_RecordCount = 50 Then
                    Dim percentDone As Integer = (z / UBound(stemp)) * 100
                    If Not UpdateAttachments() Then Return False
                    m_RecordCount = 0
                    m_RecordValue = ""
                End If
            Next z
            'send up the odd records
            If m_RecordValue.Trim <> "" Then
                If Not UpdateAttachments() Then Return False
            End If

            'notify server we are done!
            m_UpdateMode = UpdateModeType.Finalize
            If Not UpdateAttachments() Then Return False

            ' FileNumber holds the nine characters at position 34 of the latest "02" reply that
            ' ProcessUpdateAttachments stored, which is the finalize reply unless that reply had
            ' no "02" message.
            Me.DocID = Me.FileNumber

            'Tell the user
            MsgBox(DocumentType & " Attachment was added. DOC ID: " & Me.DocID, , "Upload Attachment")

        Catch ex As Exception
            Return False
        End Try

        AttachmentUpdated = True

    End Function

    ''' <summary>
    ''' This function goes to the AA to ADD/UPDATE the header information
    ''' </summary>
    Friend Function UpdateAttachments() As Boolean

        ' Sends the record that UpdateDataToString builds for the current m_UpdateMode with option
        ' "03". It uses the same wait, claim, attach, send, wait and detach order as the other
        ' requests. Returns True when no error was recorded.
        Dim stemp As String

        DBError = ""
        DBHadError = False

        'build data to be passed to the AA
        stemp = UpdateDataToString()

        'set up the web service handler function
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop
        m_IsViewFilesProcessing = True
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        'Define the command information and send the command
        m_mySocket = EntryPoint._MySocketProxy
        m_mySocket.TaskInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        m_mySocket.CommandInfo = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerCommandInfo(m_mySocket.TaskInfo, "14", "03", "00", "N", stemp)
        m_mySocket.SendCommand(m_mySocket.TaskInfo, m_mySocket.CommandInfo)

        'Wait until we have gotten a reply from the server.
        Do While m_IsViewFilesProcessing = True
            Application.DoEvents()
        Loop

        'Remove these handlers so they don't get called again on a subsequent call.
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        'Return the status of the Update action
        UpdateAttachments = m_DBHadError = False

    End Function

    ''' <summary>
    ''' This subroutine will process the web socket response for updates to the VF file.
    ''' </summary>
    Private Sub ProcessUpdateAttachments(ByVal sender As Object,
                                   ByRef MH As TELTANORSocketProxy.MessageHeaderNET,
                                   ByVal strInfo As String,
                                   ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim intNum_Recs As Integer
        Dim intRec_Size As Integer
        Dim strStatus As String

        ' Each "02" reply stores characters 34–42 as FileNumber. Mid$ returns a shorter or empty
        ' string when strInfo is shorter than that. Status "03" ends the wait, and "04" or an
        ' unknown status records strInfo as the error.
        If MH.strCmd = "14" And MH.strOption = "03" Then
            intRec_Size = MH.strRec_Size
            intNum_Recs = MH.strNum_Recs
            strStatus = MH.strStatus
            Select Case strStatus
                Case "01" 'Data Start Of Message
                    m_IsViewFilesProcessing = True
                Case "02" ' Data Start and Last
                    m_IsViewFilesProcessing = True
                    Try
                        m_FileNumber = Mid$(strInfo, 34, 9)
                    Catch ex As Exception
                        m_FileNumber = ""
                    End Try
                    m_DBHadError = False
                Case "03" 'data last
                    m_IsViewFilesProcessing = False
                Case "04"
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
                Case Else
                    m_DBHadError = True
                    m_DBError = strInfo
                    m_IsViewFilesProcessing = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Detaches all four reply handlers and itself, whichever request is running. It then records
    ''' the timeout as an error and clears the busy flag, so the running wait loop ends and its
    ''' caller returns failure. The callers' own RemoveHandler calls afterwards sit in Try blocks.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)

        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessUpdateAttachments
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessCheckForAttachments
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRetrieveFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessDeleteFile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        m_DBHadError = True
        m_DBError = "The server did not respond in time."
        m_IsViewFilesProcessing = False

        ' Closing the global progress display is tried last, and a failure there is ignored, since
        ' the flag has already been cleared.
        Try
            TELTANORGlobal.CloseProgress()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the download header: file type 1–4, DocID 5–13, file size 14–25, description 26–85 and
    ''' record estimate 86–95. The two numbers are converted from text implicitly. A blank or
    ''' non-numeric field throws, is caught, and leaves the value from before.
    ''' </summary>
    Public Sub AddHeaderInformation(ByVal pData As String)

        Try
            Me.FileType = Mid$(pData, 1, 4).Trim
            Me.DocID = Mid$(pData, 5, 9).Trim
            Try
                Me.m_FileSize = Mid$(pData, 14, 12).Trim
            Catch ex As Exception
            End Try
            Me.FileDesc = Mid$(pData, 26, 60).Trim
            Try
                Me.FileEstimate = Mid$(pData, 86, 10).Trim
            Catch ex As Exception
            End Try
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Opens a stored attachment. If a copy already exists in the user's temp folder and the user
    ''' keeps it, that copy is opened without contacting the server. Otherwise the copy is deleted,
    ''' and the file is downloaded, written to the temp folder and opened by type. Errors in either
    ''' block are swallowed.
    ''' </summary>
    Public Sub DisplaySelectedFile(ByVal pDistrict As String, ByVal pDocID As String, ByVal pFileType As String, ByVal pHandle As IntPtr, ByVal pUseTELTANORReader As Boolean)

        Try
            Dim strSourceFile As String = pDocID
            Dim strFileExt As String = pFileType
            Dim strFile As String = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" & strSourceFile & "." & strFileExt

            ' The folder check comes first, so Exists and Delete are reached only for a path built
            ' from pDocID and pFileType that resolves inside the temp folder.
            If IsInsideFolder(TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", strFile) AndAlso System.IO.File.Exists(strFile) Then
                If MsgBox("Overwrite already existing file? (" & strFile & ")", MsgBoxStyle.YesNo, "Download File") = MsgBoxResult.No Then
                    If (pFileType.ToUpper.Trim = "PDF") Then
                        pdfReader.FormTop = 1
                        pdfReader.FormLeft = 1
                        pdfReader.FormWidth = 500
                        pdfReader.FormHeight = 600
                        pdfReader.MaximizeWindow = True
                        pdfReader.ShowPDFFile(strSourceFile & "." & strFileExt, TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", pUseTELTANORReader)
                    Else
                        ShellExecuteA(pHandle, "", strFile, "", "", 1)
                    End If

                    Exit Sub
                Else
                    System.IO.File.Delete(strFile)
                End If
            End If

        Catch ex As Exception

        End Try

        ' Only District and DocID are set here. Year, AppID, RecordType and RecordKey keep
        ' whatever values the caller set before.
        Me.District = pDistrict
        Me.DocID = pDocID
        ' The saved name comes from the DocID and FileType in the downloaded header, so it can
        ' differ from the name checked above. The viewer choice below still goes by pFileType.
        If RetrieveFile() Then
            'Save the retrieved file locally So it can be viewed
            Dim strFile As String = TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\" & Me.FileName
            Dim bRetValue As Boolean

            Try
                ' The same folder check guards the write. When the path falls outside the folder,
                ' nothing is written and nothing is opened.
                If IsInsideFolder(TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", strFile) Then
                    ' The bytes of the ANSI text alone: a writer would put the encoding's preamble first where that is UTF-8.
                    System.IO.File.WriteAllBytes(strFile, System.Text.Encoding.Default.GetBytes(Me.FileAsString))
                    bRetValue = True
                Else
                    bRetValue = False
                End If
            Catch ex As Exception
                bRetValue = False
            End Try

            Try
                If bRetValue Then
                    Select Case pFileType.ToUpper.Trim
                        Case "PDF"
                            pdfReader.FormTop = 1
                            pdfReader.FormLeft = 1
                            pdfReader.FormWidth = 500
                            pdfReader.FormHeight = 600
                            pdfReader.MaximizeWindow = True
                            pdfReader.ShowPDFFile(Me.FileName, TELTANORGlobal.TELTANORPathDataQCCUser & "\temp\", pUseTELTANORReader)
                        Case "URL"
                            ' Only a web address is opened: a stored path or program is not run.
                            Dim webAddress As Uri = Nothing
                            ' For this type the address is the downloaded content itself, trimmed.
                            ' Text that fails the parse or the scheme test is ignored without any
                            ' message.
                            If Uri.TryCreate(Trim(Me.FileAsString), UriKind.Absolute, webAddress) AndAlso (webAddress.Scheme = Uri.UriSchemeHttp OrElse webAddress.Scheme = Uri.UriSchemeHttps) Then
                                ShellExecuteA(pHandle, "open", Trim(Me.FileAsString), "", "", 1)
                            End If
                        Case Else
                            ' Other types pass the written file to ShellExecuteA with an empty
                            ' verb.
                            ShellExecuteA(pHandle, "", strFile, "", "", 1)
                    End Select
                Else
                    'Don't attempt to open - it was not successfully created
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Both paths are expanded with GetFullPath, which resolves "." and ".." segments. The folder
    ''' gets exactly one trailing separator, so a sibling such as "temp2" does not match "temp", and
    ''' "…\temp\..\x.pdf" becomes "…\x.pdf" and fails. The comparison ignores case, and a path that
    ''' GetFullPath rejects returns False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal pFolder As String, ByVal pFile As String) As Boolean
        Try
            Dim strBase As String = System.IO.Path.GetFullPath(pFolder).TrimEnd("\"c, "/"c) & System.IO.Path.DirectorySeparatorChar
            Dim strFull As String = System.IO.Path.GetFullPath(pFile)
            Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
