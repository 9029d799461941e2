' Helpers of the shell's tests (ShellTests, RuleTests). The shell reads its data files, bar definition and modules in
' Application.StartupPath, the folder of the program that runs; under `dotnet test` that is the test host's folder in
' the SDK. So each test starts this assembly (an exe in the output folder, as App.exe sits in its own) as a child
' process that runs the test's body, and passes on its failure. The body starts the shell as Sub Main does: SignIn,
' New frmClientMain(userInfo), Show; a click on a bar or navigation item goes through the stand-in's button.

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module ChildProcess
    Friend InChild As Boolean

    ''' <summary>App.Tests.exe class method: runs that test's body; exit code 1 and the failure on stderr when it fails.</summary>
    Sub Main(ByVal args() As String)
        InChild = True
        Try
            Dim lvTest As Type = GetType(ChildProcess).Assembly.GetType(args(0))
            lvTest.GetMethod(args(1)).Invoke(Activator.CreateInstance(lvTest), Nothing)
        Catch ex As TargetInvocationException
            Console.Error.WriteLine(ex.InnerException)
            Environment.Exit(1)
        End Try
        Environment.Exit(0)
    End Sub
End Module

Public MustInherit Class ShellBase
    ''' <summary>Undoes 更新数据库 (frmAlterTable).</summary>
    Protected Const UndoUpdate As String = "ALTER TABLE Student DROP COLUMN IF EXISTS EnterDate; ALTER TABLE HisStudent DROP COLUMN IF EXISTS EnterDate; " &
        "ALTER TABLE HisStudent ALTER COLUMN pkID TYPE varchar(20); ALTER TABLE HisStudent ALTER COLUMN Stu_Code TYPE varchar(20)"
    Protected U As UserInfo
    Protected Main As frmClientMain
    Protected Host As TreeHost

    ''' <summary>In the test runner: runs the calling test in a child process, fails with its failure, returns True. In the child: False.</summary>
    Protected Function Remote(<CallerMemberName> Optional ByVal name As String = "") As Boolean
        If InChild Then Return False
        Dim lvDir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim lvInfo As New ProcessStartInfo("mono", """" & IO.Path.Combine(lvDir, "App.Tests.exe") & """ " & Me.GetType().Name & " " & name) With {.UseShellExecute = False, .RedirectStandardError = True, .WorkingDirectory = lvDir}
        ' The external-program stand-ins started by the shell write here (see Started).
        Dim lvLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "App.Tests-" & name & ".log")
        lvInfo.EnvironmentVariables("EXTERNAL_PROGRAM_LOG") = lvLog
        IO.File.Delete(lvLog)
        Try
            Using p As Process = Process.Start(lvInfo)
                Dim lvErr As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
                If Not p.WaitForExit(60000) Then p.Kill() : Throw New TimeoutException(name & " did not end (a modal window left open?)")
                Assert.True(p.ExitCode = 0, lvErr.Result)
            End Using
        Finally
            IO.File.Delete(lvLog)
        End Try
        Return True
    End Function

    ''' <summary>Signs in, lets setup change the user info, opens and shows the main window.</summary>
    Protected Sub Start(Optional ByVal user As String = "ADMIN", Optional ByVal setup As Action = Nothing)
        U = StartUp.SignIn(user)
        If setup IsNot Nothing Then setup()
        Main = New frmClientMain(U)
        Main.Show()
        Application.DoEvents()
    End Sub

    Protected Shared Function Find(ByVal root As Control, ByVal name As String) As Control
        For Each c As Control In root.Controls
            If c.Name = name Then Return c
            Dim lvFound As Control = Find(c, name)
            If lvFound IsNot Nothing Then Return lvFound
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the button that shows the bar or navigation item of that name.</summary>
    Protected Sub Click(ByVal name As String)
        CType(Find(Main, name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Protected Function Status(ByVal panel As Integer) As String
        Return Main.stbInfo.Panels(panel).Text
    End Function

    Protected Function Container(ByVal name As String) As DevComponents.DotNetBar.DockContainerItem
        Return Main.e_Bar.Bars(1).Items(name)
    End Function

    ''' <summary>The names of the navigation buttons, in order.</summary>
    Protected Function Entries() As String()
        Dim lvNames As New List(Of String)
        Dim lvAdd As Action(Of Control) = Sub(c)
                                              If TypeOf c Is Button Then lvNames.Add(c.Name)
                                              For Each d As Control In c.Controls
                                                  lvAdd(d)
                                              Next
                                          End Sub
        lvAdd(Container("Navigation").Control)
        Return lvNames.ToArray()
    End Function

    Protected Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Runs the steps, from a timer, on the modal windows (dialogs, message boxes) as they open: one step each.</summary>
    Protected Shared Sub OnModal(ByVal ParamArray steps() As Action(Of Form))
        Dim lvSteps As New Queue(Of Action(Of Form))(steps)
        Dim lvDone As New List(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not lvDone.Contains(x))
                               If f Is Nothing Then Return
                               lvDone.Add(f)
                               If lvSteps.Count = 1 Then t.Stop()
                               ' Run after this tick: Mono's timer does not tick again while a step's own modal window is open in it.
                               Dim lvStep As Action(Of Form) = lvSteps.Dequeue()
                               f.BeginInvoke(New MethodInvoker(Sub() lvStep(f)))
                           End Sub
        t.Start()
    End Sub

    Protected Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>The lines of the external programs' log, once a program has written one (at most 10 s).</summary>
    Protected Shared Function Started() As String()
        Dim lvLog As String = Environment.GetEnvironmentVariable("EXTERNAL_PROGRAM_LOG")
        For i As Integer = 1 To 100
            If IO.File.Exists(lvLog) AndAlso IO.File.ReadAllText(lvLog).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(IO.File.Exists(lvLog), IO.File.ReadAllLines(lvLog), New String() {})
    End Function

    ''' <summary>A folder for UserInfo.AppPath with the shipped Config.xml and SysConfig.xml, one text replaced in one of them.</summary>
    Protected Shared Function Copies(ByVal file As String, ByVal find As String, ByVal replacement As String) As String
        Dim lvDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "App.Tests")
        IO.Directory.CreateDirectory(lvDir)
        For Each lvName As String In {"Config.xml", "SysConfig.xml"}
            Dim lvText As String = IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, lvName))
            If lvName = file Then
                Assert.Contains(find, lvText)
                lvText = lvText.Replace(find, replacement)
            End If
            IO.File.WriteAllText(IO.Path.Combine(lvDir, lvName), lvText)
        Next
        Return lvDir
    End Function

    ''' <summary>A unit tree on its own, its host form recording what the tree sends.</summary>
    Protected Function NewTree(ByVal type As String, ByVal grade As Boolean, Optional ByVal source As Boolean = False) As frmBarTree
        U = StartUp.SignIn("ADMIN")
        Host = New TreeHost
        Dim t As New frmBarTree(U)
        t.Show()
        t.CreateTree(type, grade, Host, source)
        Return t
    End Function

    Protected Function Last() As String
        Return Host.Received.Last()
    End Function

    ''' <summary>Clicks a tree row, found by the texts on its path ("a/b"), as the mouse does: on the text, or on its +/- mark.</summary>
    Protected Shared Sub ClickRow(ByVal tree As frmBarTree, ByVal path As String, Optional ByVal mark As Boolean = False)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = tree.Tree
        Dim i As Integer = -1
        For Each lvText As String In path.Split("/"c)
            Do
                i += 1
            Loop Until g.Rows(i).Visible AndAlso CStr(g.GetData(i, 0)) = lvText
        Next
        Dim k As Integer = Enumerable.Range(0, i).Count(Function(j) g.Rows(j).Visible)
        Raise(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, g.Rows(i).Node.Level * 16 + If(mark, 8, 40), k * 20 + 10, 0))
        Raise(g, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>The texts of a tree row's children, sorted.</summary>
    Protected Shared Function Children(ByVal tree As frmBarTree, ByVal text As String) As String
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = tree.Tree
        Dim i As Integer = 1
        Do Until CStr(g.GetData(i, 0)) = text
            i += 1
        Loop
        Dim lvLevel As Integer = g.Rows(i).Node.Level
        Dim lvTexts As New List(Of String)
        For j As Integer = i + 1 To g.Rows.Count - 1
            If g.Rows(j).Node.Level <= lvLevel Then Exit For
            If g.Rows(j).Node.Level = lvLevel + 1 Then lvTexts.Add(CStr(g.GetData(j, 0)))
        Next
        lvTexts.Sort(StringComparer.Ordinal)
        Return String.Join(" ", lvTexts)
    End Function
End Class

''' <summary>A module form for frmBarTree: records what the tree sends.</summary>
Public Class TreeHost
    Inherits Form
    Public Received As New List(Of String)

    Public Sub AcceptCondition(ByVal Condition As String)
        Received.Add("Condition:" & Condition)
    End Sub

    Public Sub SetSelectNode(ByVal hsh As Hashtable)
        Dim lvKeys As New List(Of String)(hsh.Keys.Cast(Of String)())
        lvKeys.Sort()
        Received.Add("Node:" & String.Join(" ", lvKeys.Select(Function(k) k & "=" & hsh(k))))
    End Sub

    Public Sub SetSelectCbo(ByVal sGrade As String)
        Received.Add("Grade:" & sGrade)
    End Sub
End Class
