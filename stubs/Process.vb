' Stand-in for the Windows shell's start of a program with an argument text (Process.Start), as
' "Open Google" and the output-folder button use it. Mono reads the argument text as a Unix shell
' line, in which a backslash escapes the next character, so a Windows path such as
' "...\ExcelAusgabe\" fails to start. Each backslash is doubled here, so that the argument arrives
' as the program wrote it; the start itself is handed on to System.Diagnostics.Process.
Friend NotInheritable Class Process
    Public Shared Function Start(fileName As String, arguments As String) As Diagnostics.Process
        Return Diagnostics.Process.Start(fileName, arguments.Replace("\", "\\"))
    End Function
End Class
