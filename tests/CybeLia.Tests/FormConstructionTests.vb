''' <summary>Every form and user control of the program can be made on the stand-ins (designers, resources, controls).</summary>
Public Class FormConstructionTests

    <Fact>
    Public Sub EveryFormAndControl_CanBeConstructed()
        Dim failures As New List(Of String)
        AppHarness.Run(Sub()
                           For Each t As Type In GetType(CybeLia.frmMain).Assembly.GetTypes()
                               If t.IsAbstract OrElse t.ContainsGenericParameters OrElse Not GetType(Control).IsAssignableFrom(t) Then Continue For
                               If t Is GetType(CybeLia.frmMain) OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                               ' The program opens frmSetupPayables only with a mode and a payable; frmTest is a developer form.
                               If t Is GetType(CybeLia.frmSetupPayables) OrElse t.Name = "frmTest" Then Continue For
                               Try
                                   Dim c = CType(Activator.CreateInstance(t), Control)
                                   c.Dispose()
                               Catch ex As Exception
                                   Dim inner = If(ex.InnerException, ex)
                                   failures.Add(t.Name & ": " & inner.GetType().Name & " " & inner.Message)
                               End Try
                           Next
                       End Sub)
        Assert.True(failures.Count = 0, String.Join(Environment.NewLine, failures))
    End Sub

End Class
