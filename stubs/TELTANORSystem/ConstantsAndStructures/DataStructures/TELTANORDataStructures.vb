' Stand-in for the framework's request structures that can't be had: the task and command a request carries to the server.

Namespace TELTANORSystem.ConstantsAndStructures

    ''' <summary>A module, so importing the namespace is enough to name its types.</summary>
    Public Module TELTANORDataStructures

        ''' <summary>App.Module.Task a request is addressed to, e.g. GLD.AP.GENERAL.</summary>
        Public Structure ServerTaskInfo
            Public Task_App As String
            Public Task_Module As String
            Public Task_Task As String

            Public Sub New(ByVal TELTANORModuleCode As String, ByVal TELTANORAppCode As String, ByVal TELTANORTaskCode As String)
                Task_App = TELTANORModuleCode
                Task_Module = TELTANORAppCode
                Task_Task = TELTANORTaskCode
            End Sub

            Public Overrides Function ToString() As String
                Return Trim(Task_App) & "." & Trim(Task_Module) & "." & Trim(Task_Task)
            End Function
        End Structure

        ''' <summary>One request: command, option, part (Option2 00 single, 01/02/03 multi-part) and parameters.</summary>
        Public Class ServerCommandInfo
            Public Task As ServerTaskInfo
            Public Command As String = ""
            Public Option1 As String = ""
            Public Option2 As String = "00"
            Public WantsPaging As String = "N"
            Public Parameters As String = ""
            Public NumberOfRecords As String = ""
            Public RecordSize As String = ""
            Public MessParm_4_2 As String = ""

            Public Sub New()
            End Sub

            Public Sub New(ByVal Task As ServerTaskInfo, ByVal Command As String, ByVal Option1 As String, ByVal Option2 As String, ByVal WantsPaging As String, ByVal Parameters As String)
                Me.Task = Task
                Me.Command = Command
                Me.Option1 = Option1
                Me.Option2 = Option2
                Me.WantsPaging = WantsPaging
                Me.Parameters = If(Parameters, "")
            End Sub
        End Class

        ''' <summary>Outcome of a save, as the save results the program returns expose it.</summary>
        Public Interface TransactionStatus
            ReadOnly Property IsSuccessful As Boolean
        End Interface

    End Module

End Namespace
