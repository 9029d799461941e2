<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Class Probe
    <Fact>
    Public Sub Env()
        Console.WriteLine("SP=" & Application.StartupPath & " CD=" & Environment.CurrentDirectory & " Base=" & AppDomain.CurrentDomain.BaseDirectory & " thread=" & Threading.Thread.CurrentThread.GetApartmentState().ToString())
        Dim u = TorriZa.PlugIn.StartUp.SignIn("ADMIN")
        Console.WriteLine("AppPath=" & u.AppPath & " unit=" & u.UnitName)
        Throw New Exception("SP=" & Application.StartupPath & " CD=" & Environment.CurrentDirectory & " Base=" & AppDomain.CurrentDomain.BaseDirectory & " AppPath=" & u.AppPath)
    End Sub
End Class
