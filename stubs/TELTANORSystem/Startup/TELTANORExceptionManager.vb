' Stand-in for the outside framework's exception manager, which can't be had: exceptions are logged to a file in
' the user's data folder; an e-mailed report is written to the user's outbox folder, as no mail service can be had.
Imports System.IO

Namespace TELTANORSystem.TELTANORNetBase

    Public NotInheritable Class TELTANORExceptionManager

        Private Sub New()
        End Sub

        Private Shared ReadOnly Property UserFolder(ByVal name As String) As String
            Get
                Dim p As String = Path.Combine(TELTANORGlobal.TELTANORPathDataQCCUser, name)
                If Not Directory.Exists(p) Then Directory.CreateDirectory(p)
                Return p
            End Get
        End Property

        ''' <summary>The application, user, time and the full exception chain with stack traces.</summary>
        Public Shared Function GetExceptionDetail(ByVal ex As Exception) As String
            Dim sb As New Text.StringBuilder
            sb.AppendLine("Application: " & TELTANORGlobal.ApplicationFriendlyName)
            sb.AppendLine("Time: " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
            Try
                sb.AppendLine("User: " & TELTANORClass.UserName & "  District/Year: " & TELTANORClass.UserDiNo & "/" & TELTANORClass.UserYear)
            Catch e As Exception
            End Try
            Try
                sb.AppendLine(If(ex Is Nothing, "(no exception)", ex.ToString()))
            Catch e As Exception
                ' Some runtimes fail to format a stack trace; the exception's type and message still go in.
                sb.AppendLine(ex.GetType.FullName & ": " & ex.Message)
            End Try
            Return sb.ToString()
        End Function

        ''' <summary>Appends the exception to Logs\exceptions.log; <paramref name="showMessage"/> also shows it.</summary>
        Public Shared Sub LogException(ByVal ex As Exception, ByVal showMessage As Boolean)
            Dim detail As String = GetExceptionDetail(ex)
            File.AppendAllText(Path.Combine(UserFolder("Logs"), "exceptions.log"), detail & New String("-"c, 60) & Environment.NewLine)
            If showMessage Then MessageBox.Show(detail, TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>Writes the exception report as a mail message to the Outbox folder.</summary>
        Public Shared Sub EmailException(ByVal ex As Exception)
            Dim f As String = Path.Combine(UserFolder("Outbox"), "exception-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".eml")
            File.WriteAllText(f, "Subject: Exception in " & TELTANORGlobal.ApplicationFriendlyName & Environment.NewLine & Environment.NewLine & GetExceptionDetail(ex))
        End Sub

        Private Shared Sub Report(ByVal ex As Exception, ByVal mayContinue As Boolean)
            LogException(ex, False)
            Dim msg As String = "An exception has occurred in the program." & vbCrLf & vbCrLf & If(ex Is Nothing, "", ex.Message)
            If mayContinue Then
                If MessageBox.Show(msg & vbCrLf & vbCrLf & "Would you like to close the program? (Recommended)", TELTANORGlobal.ApplicationFriendlyName,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then Environment.Exit(-2)
            Else
                MessageBox.Show(msg, TELTANORGlobal.ApplicationFriendlyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

        ''' <summary>For AppDomain.UnhandledException: logs and tells the user (the process ends after it).</summary>
        Public Shared Sub TELTANORUnhandledApplicationExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            Report(TryCast(e.ExceptionObject, Exception), False)
        End Sub

        ''' <summary>For Application.ThreadException: logs, tells the user and offers to close the program.</summary>
        Public Shared Sub TELTANORThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            Report(e.Exception, True)
        End Sub

    End Class

End Namespace
