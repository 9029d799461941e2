' Stand-in for the external programs that the shell and the plug-in start (DiplomaPrint.exe, explorer.exe,
' AutoUpdateTail.exe, 亿可思\XXZZ.exe): the build places copies of it under those names. Each start appends one
' line "name<TAB>arguments<TAB>working folder" to $EXTERNAL_PROGRAM_LOG, by default external-programs.log in the
' temporary folder.
Module ExternalProgram
    Sub Main(ByVal args() As String)
        Dim lvLog As String = Environment.GetEnvironmentVariable("EXTERNAL_PROGRAM_LOG")
        If String.IsNullOrEmpty(lvLog) Then lvLog = IO.Path.Combine(IO.Path.GetTempPath(), "external-programs.log")
        IO.File.AppendAllText(lvLog, IO.Path.GetFileName(Reflection.Assembly.GetEntryAssembly().Location) & vbTab & String.Join(" ", args) & vbTab & Environment.CurrentDirectory & vbLf)
    End Sub
End Module
