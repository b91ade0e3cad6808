Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit

' The tests share one database, one FTP server and the programs' current-folder files.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers of the tests: the seeded database, a scratch folder, the built programs.</summary>
Public Module TestSupport
    Public ReadOnly ConnectionString As String = Configuration.ConfigurationManager.AppSettings("myConnectionString")
    Public ReadOnly OutDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "out"))

    Public Function Scalar(ByVal sql As String) As Object
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Return New MySqlCommand(sql, connection).ExecuteScalar()
        End Using
    End Function

    Public Sub Execute(ByVal sql As String)
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Call New MySqlCommand(sql, connection).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A new empty folder made the current one, as the programs read and write ".\".</summary>
    Public Function ScratchFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "pwtest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    ''' <summary>Starts a built program under Mono in the given folder, as the README starts it.</summary>
    Public Function StartProgram(ByVal exe As String, ByVal arguments As String, ByVal folder As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(folder, exe) & """ " & arguments)
        info.WorkingDirectory = folder
        info.UseShellExecute = False
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ''' <summary>A scratch folder holding a copy of the built programs, whose .config names another database.</summary>
    Public Function CopyOfPrograms(ByVal connectionString As String) As String
        Dim folder = ScratchFolder()
        For Each file In Directory.GetFiles(OutDir)
            If file.EndsWith(".dll") OrElse file.EndsWith(".exe") OrElse file.EndsWith("PWFtpSettings.xml") Then System.IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        For Each exe In Directory.GetFiles(folder, "*.exe")
            System.IO.File.WriteAllText(exe & ".config", System.IO.File.ReadAllText(Path.Combine(OutDir, "start.exe.config")).Replace(Configuration.ConfigurationManager.AppSettings("myConnectionString"), connectionString))
        Next
        Return folder
    End Function

    ''' <summary>Answers each message box the program shows with Return until it ends; False if it does not end.</summary>
    Public Function AnswerUntilExit(ByVal program As Process, ByVal seconds As Integer) As Boolean
        For i = 1 To seconds
            If program.WaitForExit(1000) Then Return True
            PressKey("Return")
        Next
        program.Kill()
        Return False
    End Function

    ''' <summary>The process running the given program with the given folder as its current one, or Nothing.</summary>
    Public Function RunningProgram(ByVal commandLine As String, ByVal folder As String) As Process
        Using pgrep = Process.Start(New ProcessStartInfo("pgrep", "-f """ & commandLine & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            For Each id In pgrep.StandardOutput.ReadToEnd().Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                Using readlink = Process.Start(New ProcessStartInfo("readlink", "/proc/" & id & "/cwd") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    If readlink.StandardOutput.ReadToEnd().Trim() = Path.GetFullPath(folder).TrimEnd("/"c) Then Return Process.GetProcessById(CInt(id))
                End Using
            Next
        End Using
        Return Nothing
    End Function

    ''' <summary>Points at the middle of the display, where message boxes show, and presses a key there, as a user answers one.</summary>
    Public Sub PressKey(ByVal key As String)
        Xdotool("mousemove --polar 0 0 key " & key)
    End Sub

    ''' <summary>Runs xdotool on the display with these arguments and returns what it printed.</summary>
    Public Function Xdotool(ByVal arguments As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Waits for condition, keeping this thread's windows alive.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim deadline = Now.AddSeconds(seconds)
        Do
            If condition() Then Return True
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop While Now < deadline
        Return False
    End Function
End Module
