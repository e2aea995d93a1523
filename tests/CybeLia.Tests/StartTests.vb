''' <summary>The start: EntryPoint.main runs through to the main window on the stand-in server's data.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsMainWindowWithDistrictYearAndNodes()
        ' The main window already exists when the test takes it; its title must contain both "05"
        ' and "2026".
        Dim f = AppHarness.MainForm()
        Dim title As String = AppHarness.Run(Function() f.Text)
        Assert.Contains("05", title)
        Assert.Contains("2026", title)
        ' Only the top-level nodes and their direct children are collected, so a key placed any
        ' deeper would not be found.
        Dim nodes As List(Of String) = AppHarness.Run(Function()
                                                          Dim keys As New List(Of String)
                                                          For Each n As TreeNode In f.tvMain.Nodes
                                                              keys.Add(n.Name)
                                                              For Each c As TreeNode In n.Nodes
                                                                  keys.Add(c.Name)
                                                              Next
                                                          Next
                                                          Return keys
                                                      End Function)
        ' Each listed key must be present, and any extra nodes don't fail the test.
        For Each key In {"PV", "TC", "CM", "LB", "RC", "PO", "EP", "CL", "HP", "AP", "AA"}
            Assert.Contains(key, nodes)
        Next
    End Sub

End Class
