' Wraps one shared attachment-service connection for the payments application, routing attachment
' launch, list, count and display requests through it. At type initialization it builds an access
' table per document code from user security. The service wrapper is created lazily, and Connect
' runs only while Connected is false; the token it returns is reused by every later request.
' Shared flags are set by the request methods and cleared by the ChannelOpened and ChannelClosed
' handlers, and each request spins on DoEvents until neither connecting nor disconnecting is
' pending. Errors are suppressed, so failures show up as default results or a message box.
Imports TELTANORSystem.WCFServices
Imports TELTANORSystem.WCFServices.Wrappers

Public Class AttachmentsManager
    Private Const AppName As String = "APPayments"
    ''' <summary>
    ''' Token returned by Connect; it is passed to every service call and to Disconnect, and is kept
    ''' across requests until a reconnect replaces it.
    ''' </summary>
    Private Shared appToken As String

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below receive ChannelOpened and ChannelClosed.
    ''' </summary>
    Private Shared WithEvents serviceWrapper As Wrappers.ServiceWrapper

    ''' <summary>
    ''' Set to True just before Connect, and cleared by ChannelOpened or by a Connect that raises an
    ''' error, so the wait loops can end.
    ''' </summary>
    Private Shared Connecting As Boolean
    Private Shared Disconnecting As Boolean
    Private Shared Connected As Boolean
    Private Shared Disconnected As Boolean

    Private Shared _USERSEC_ATTACH As UserSecurityManager.USERSEC_ATTACH

    Private Shared ReadOnly ApplicationID As MarshallerObjects.AttachmentAppID = MarshallerObjects.AttachmentAppID.APPayments
    Private Shared ReadOnly DocTypes As String() = {"PV", "TC", "CM", "RC", "EP", "CL", "LB", "PM", "PO", "RQ"}

    ''' <summary>
    ''' Filled once in the shared constructor with one entry per code in DocTypes.
    ''' </summary>
    Private Shared AttachmentAccessDic As New Dictionary(Of String, AttachmentAccess)

    Shared Sub New()
        On Error Resume Next

        ' Each code gets one entry pairing its access flag with its view-only flag from
        ' _USERSEC_ATTACH. Add would throw on a duplicate code.
        Array.ForEach(DocTypes, Sub(t)
                                    Dim attachmentAccess As New AttachmentAccess With {.HasAccess = _USERSEC_ATTACH(t), .IsReadOnly = _USERSEC_ATTACH.ViewOnly(t)}
                                    AttachmentAccessDic.Add(t, attachmentAccess)
                                End Sub)
    End Sub

    ''' <summary>
    ''' Codes missing from the table return a default structure, so an unknown code such as "XX"
    ''' yields HasAccess False and IsReadOnly False.
    ''' </summary>
    Public Shared Function GetAttachmentAccessForModule(docType As String) As AttachmentAccess
        Dim attachmentAccess As New AttachmentAccess
        If AttachmentAccessDic.ContainsKey(docType) Then
            attachmentAccess = AttachmentAccessDic.Item(docType)
        End If
        Return attachmentAccess
    End Function

    Public Shared Sub LaunchAttachmentTool(docType As MarshallerObjects.AttachmentDocType, DiNo As String, fy As String, Id As String)
        On Error Resume Next
        If InitServiceWrapper() Then
            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                ' Without this reset, a failed Connect would leave Connecting True and the loop
                ' below would never exit.
                If Err.Number <> 0 Then Connecting = False

                ' Connecting is cleared by ChannelOpened or by a failed Connect, and Disconnecting only by
                ' ChannelClosed. DoEvents keeps the message loop running while waiting for those
                ' handlers.
                While Connecting Or Disconnecting
                    Application.DoEvents()
                End While

            End If

            ' Because errors resume, this call still runs after a failed connect, using whatever
            ' token was last stored.
            serviceWrapper.GetAttachment(appToken, MarshallerObjects.AttachmentAppID.APPayments, docType, Id, DiNo, fy)
        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.", "TELTANOR/OASIS Service unreachable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Public Shared Function GetAttachmentsList(docType As MarshallerObjects.AttachmentDocType, DiNo As String, fy As String, Id As String) As MarshallerObjects.AttachmentLookupdata
        ' Assigned before error handling starts, so a failing service call leaves the caller with
        ' an empty lookup object instead of Nothing.
        GetAttachmentsList = New MarshallerObjects.AttachmentLookupdata

        On Error Resume Next
        If InitServiceWrapper() Then
            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                If Err.Number <> 0 Then Connecting = False

                While Connecting Or Disconnecting
                    Application.DoEvents()
                End While
            End If

            GetAttachmentsList = serviceWrapper.GetAttachmentsList(appToken, ApplicationID, docType, Id, DiNo, fy)

        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.", "TELTANOR/OASIS Service unreachable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

    End Function

    Public Shared Function GetAttachmentsCount(docType As MarshallerObjects.AttachmentDocType, DiNo As String, fy As String, Id As String) As Integer
        On Error Resume Next
        If InitServiceWrapper() Then
            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                If Err.Number <> 0 Then Connecting = False

                While Connecting Or Disconnecting
                    Application.DoEvents()
                End While
            End If

            ' Stays 0 if the wrapper cannot be created or the call fails. Unlike the other
            ' requests, this path shows no message box.
            GetAttachmentsCount = serviceWrapper.GetAttachmentsCount(appToken, ApplicationID, docType, Id, DiNo, fy)
        End If
    End Function

    Public Shared Sub DisplayAttachment(docType As MarshallerObjects.AttachmentDocType, DiNo As String, fy As String, Id As String, attachmentIdx As Integer)
        On Error Resume Next
        If InitServiceWrapper() Then
            If Not Connected Then
                Connecting = True
                appToken = serviceWrapper.Connect(AppName)
                If Err.Number <> 0 Then Connecting = False

                While Connecting Or Disconnecting
                    Application.DoEvents()
                End While
            End If

            serviceWrapper.DisplayAttachment(appToken, ApplicationID, docType, Id, DiNo, fy, attachmentIdx)
        Else
            MessageBox.Show("Failed to connect to TELTANOR/OASIS Services. Please try restarting Controlcenter.", "TELTANOR/OASIS Service unreachable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

    End Sub


    ''' <summary>
    ''' Returns False only when no wrapper was ever created. Requests made after this wait until
    ''' ChannelClosed clears Disconnecting.
    ''' </summary>
    Friend Shared Function Disconnect() As Boolean
        On Error Resume Next

        If serviceWrapper Is Nothing Then Return False

        Disconnecting = True
        serviceWrapper.Disconnect(appToken)

        Return True
    End Function

    Private Shared Function InitServiceWrapper() As Boolean
        On Error Resume Next

        ' If the constructor raises an error, the assignment does not happen and serviceWrapper
        ' stays Nothing, so the next request tries again.
        If serviceWrapper Is Nothing Then
            serviceWrapper = New ServiceWrapper
            If Err.Number Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Clearing Connected makes the next request call Connect again and obtain a new token.
    ''' </summary>
    Private Shared Sub serviceWrapper_ChannelClosed(sender As Object, e As EventArgs) Handles serviceWrapper.ChannelClosed
        Disconnected = True
        Disconnecting = False
        Connected = False
    End Sub

    ''' <summary>
    ''' Ends the wait loop in whichever request started the connection.
    ''' </summary>
    Private Shared Sub serviceWrapper_ChannelOpened(sender As Object, e As EventArgs) Handles serviceWrapper.ChannelOpened
        Connected = True
        Connecting = False
    End Sub

    ''' <summary>
    ''' Both fields default to False, which GetAttachmentAccessForModule returns for unknown codes.
    ''' </summary>
    Public Structure AttachmentAccess
        Public HasAccess As Boolean
        Public IsReadOnly As Boolean
    End Structure
End Class
