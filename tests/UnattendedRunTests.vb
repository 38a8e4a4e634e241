Imports Microsoft.Win32

''' <summary>
''' The unattended run ends the program, so it runs as its own process, as the tracker starts it.
''' </summary>
Public Class UnattendedRunTests
    Inherits ProgramTest

    Private Const Stamp As String = "01052026_06302026"
    Private Const TrackerKey As String = "SOFTWARE\CYTEZA Print Job Tracker"
    Private Const Local As String = "1||||PrintSaver|SQL Server Authentication"
    Private ReadOnly tracker As String = Path.Combine(Run, "tracker") & "/"

    ''' <summary>
    ''' Writes the request line into the tracker's folder that the registry names and runs the
    ''' program; True when it ends within the time given, else it is stopped.
    ''' </summary>
    Private Function RunRequest(ByVal sqlSetting As String, ByVal request As String, ByVal wait As Integer) As Boolean
        Directory.CreateDirectory(tracker)
        IO.File.Copy(AppPath & "printSaver_Sample.mdb", tracker & "printSaver.mdb", True)
        IO.File.WriteAllText(tracker & "config\reportdir", Path.Combine(Run, "out") & vbCrLf)
        IO.File.WriteAllText(tracker & "config\autoreport", request & vbCrLf)
        IO.File.WriteAllText(AppPath & "Config\sqlsetting", sqlSetting & vbCrLf)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(TrackerKey)
            key.SetValue("Location", tracker)
        End Using
        Try
            Dim start As New ProcessStartInfo("mono", """" & AppPath & "CZPrintJobReport.exe""") With {.UseShellExecute = False, .WorkingDirectory = Run}
            Using program As Process = Process.Start(start)
                If program.WaitForExit(wait) Then Return True
                program.Kill()
                Return False
            End Using
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(TrackerKey)
        End Try
    End Function

    ''' <summary>
    ''' Asks for reports 4 and 9 as PDF files and runs the program until it ends. Returns the start
    ''' of the exported files' paths.
    ''' </summary>
    Private Function RunRequest(ByVal sqlSetting As String) As String
        Assert.True(RunRequest(sqlSetting, "01/05/2026|06/30/2026|4,9|.pdf", 60000), "The program did not end.")
        Assert.False(IO.File.Exists(tracker & "config\autoreport") OrElse IO.File.Exists(tracker & "config\autoreport1"))
        Assert.True(IO.File.Exists("C:\czdata\reportr"))
        Return Path.Combine(Run, "out") & "\" & Stamp & "\"
    End Function

    <Fact>
    Public Sub LocalRequestExportsEachReportFromTheTrackersDatabase()
        Dim exported As String = RunRequest(Local)

        Assert.Contains(Title("3"), IO.File.ReadAllText(exported & "4_" & Stamp & ".pdf"))
        Assert.Contains(Title("8"), IO.File.ReadAllText(exported & "9_" & Stamp & ".pdf"))
        Assert.Contains("Format: PortableDocFormat", IO.File.ReadAllText(exported & "9_" & Stamp & ".pdf"))
        Assert.Equal(4, Rows("C:\Temp\printSaver.mdb", "SELECT JobID FROM printJobs").Count)
    End Sub

    <Fact>
    Public Sub SqlServerRequestExportsEachReportWithTheLogonAndTheDates()
        Dim exported As String = RunRequest("0|dbhost|sa|secret|PrintSaver|SQL Server Authentication")

        Assert.Contains(Title("s3"), IO.File.ReadAllText(exported & "4_" & Stamp & ".pdf"))
        Dim report9 As String = IO.File.ReadAllText(exported & "9_" & Stamp & ".pdf")
        Assert.Contains(Title("s8"), report9)
        Assert.Contains("DateFrom: 01/05/2026", report9)
        Assert.Contains("DateTo: 06/30/2026", report9)
        Assert.Contains("DateFormat: ", report9)
        Assert.Contains("Table PrintJobs: PrintSaver.dbo.PrintJobs on dbhost", report9)
        Assert.Equal({Format(#1/5/2026#, "short date") & " - " & Format(#6/30/2026#, "short date")}, Rows("C:\Temp\report.mdb", "SELECT ReportDate FROM Report"))
    End Sub

    ''' <summary>
    ''' A run takes a second or two; a program still open after six waits on the message it shows.
    ''' </summary>
    <Fact>
    Public Sub UnreadableRequestOrFailedExportWaitsOnItsMessageAndExportsNothing()
        Assert.False(RunRequest(Local, "13/45/2026|06/30/2026|4|.pdf", 6000), "A date that does not parse was not shown.")
        IO.File.Delete(tracker & "config\autoreport1")
        Assert.False(RunRequest(Local, "01/05/2026|06/30/2026|4|.xyz", 6000), "A failed export was not shown.")
        Assert.Empty(Directory.GetFiles(Run).Where(Function(f) f.Contains("out\")))
    End Sub
End Class
