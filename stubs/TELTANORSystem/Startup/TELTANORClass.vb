' Stand-in for the outside framework's session module (TELTANORClass), which can't be had. Sign-on is a plain
' stand-in: the user, district, year and site are the first record of the server's table "signon"
' (Server/data/signon.txt); the port and session come from the PORT and SID command-line keys; the user-security
' strings are the USERSEC records of the table "security".
' Being a module, its members (Server, Port, UserName ...) are promoted into TELTANORSystem.TELTANORNetBase: code in
' that namespace must write Global.TELTANORSystem.Server.AppServer, as a plain Server.AppServer finds the property.

Namespace TELTANORSystem.TELTANORNetBase

    Public Module TELTANORClass

        ' signon.txt, one fixed-width record per line:
        '   1-10 user name, 11-12 district, 13-14 year (2 digits), 15-18 site, 19-26 client id,
        '   27-36 server user name, 37-56 server, 57 write access (Y/N), 58-87 district name
        ' security.txt, USERSEC records:
        '   1-8 "USERSEC", 9-18 key, 19-88 the 70-character security string

        Private _signedOn As Boolean
        Private _mainForm As Form
        Private _userName, _userDiNo, _userYear, _userSite, _cid, _serverUserName, _server, _userDiName As String
        Private _writeAccess As Boolean

        ''' <summary>Reads the sign-on record (once; again after <see cref="TELTANORCloseQCC"/>).</summary>
        Friend Sub SignOn()
            If _signedOn Then Exit Sub
            Dim rec As String = TELTANORSystem.Server.AppServer.Current.Table("signon").FirstOrDefault()
            If rec Is Nothing Then Throw New InvalidOperationException("No sign-on record in " & TELTANORSystem.Server.AppServer.DataFolder)
            rec = rec.PadRight(87)
            _userName = rec.Substring(0, 10).Trim()
            _userDiNo = rec.Substring(10, 2).Trim()
            _userYear = rec.Substring(12, 2).Trim()
            _userSite = rec.Substring(14, 4).Trim()
            _cid = rec.Substring(18, 8).Trim()
            _serverUserName = rec.Substring(26, 10).Trim()
            _server = rec.Substring(36, 20).Trim()
            _writeAccess = rec.Substring(56, 1) = "Y"
            _userDiName = rec.Substring(57, 30).Trim()
            _signedOn = True
        End Sub

        Private Function Signed(ByRef value As String) As String
            SignOn()
            Return value
        End Function

        Public ReadOnly Property UserName As String
            Get
                Return Signed(_userName)
            End Get
        End Property

        Public ReadOnly Property UserDiNo As String
            Get
                Return Signed(_userDiNo)
            End Get
        End Property

        Public ReadOnly Property UserYear As String
            Get
                Return Signed(_userYear)
            End Get
        End Property

        Public ReadOnly Property UserSite As String
            Get
                Return Signed(_userSite)
            End Get
        End Property

        Public ReadOnly Property UserDiName As String
            Get
                Return Signed(_userDiName)
            End Get
        End Property

        Public ReadOnly Property CID As String
            Get
                Return Signed(_cid)
            End Get
        End Property

        Public ReadOnly Property ServerUserName As String
            Get
                Return Signed(_serverUserName)
            End Get
        End Property

        Public ReadOnly Property Server As String
            Get
                Return Signed(_server)
            End Get
        End Property

        Friend ReadOnly Property WriteAccess As Boolean
            Get
                SignOn()
                Return _writeAccess
            End Get
        End Property

        ''' <summary>The server port: the PORT command-line key.</summary>
        Public ReadOnly Property Port As String
            Get
                Return TELTANORGlobal.CmdLineValue("PORT", TELTANORGlobal.GetTELTANORStringRes("PORT"))
            End Get
        End Property

        ''' <summary>The session id: the SID command-line key.</summary>
        Public ReadOnly Property SessionID As String
            Get
                Return TELTANORGlobal.CmdLineValue("SID", TELTANORGlobal.GetTELTANORStringRes("SID"))
            End Get
        End Property

        ''' <summary>The application's main window, which the framework's dialogs take as their owner.</summary>
        Friend ReadOnly Property RegisteredMainForm As Form
            Get
                Return _mainForm
            End Get
        End Property

        Public Sub RegisterMainForm(ByVal frm As Form)
            _mainForm = frm
        End Sub

        ''' <summary>
        ''' The user's security string of <paramref name="key"/> (70 characters), cut from <paramref name="start"/> for
        ''' <paramref name="length"/>. A key with no record is all blanks: every flag takes its default.
        ''' </summary>
        Public Function ProcessRequestForUSERSEC(ByVal key As String, Optional ByVal start As Integer = 1, Optional ByVal length As Integer = 70) As String
            Dim value As String = New String(" "c, 70)
            For Each rec As String In TELTANORSystem.Server.AppServer.Current.Table("security")
                If rec.StartsWith("USERSEC") AndAlso rec.PadRight(18).Substring(8, 10).Trim() = Trim(key) Then
                    value = rec.PadRight(88).Substring(18, 70)
                    Exit For
                End If
            Next
            Return Mid(value, start, length)
        End Function

        ''' <summary>Ends the session with the control center: the progress window goes and the next use signs on again.</summary>
        Public Sub TELTANORCloseQCC()
            TELTANORGlobal.CloseProgress()
            _signedOn = False
        End Sub

    End Module

End Namespace
