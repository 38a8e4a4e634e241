''' <summary>
''' Checks what Form1's Update button does to the databases under C:\Temp, which ProgramTest moves
''' into a fresh working folder for each test. Each test makes the form through Start, may put the
''' shipped printSaver_Sample.mdb at the master path, and clicks Update through
''' UpdateFrom5JanuaryTo30June. It then reads the working copy and the report copy back with Rows,
''' or compares whole files byte for byte.
''' </summary>
Public Class DatabaseTests
    Inherits ProgramTest

    Private Const Master As String = "C:\Temp\printSaverAll.mdb"
    Private Const Working As String = "C:\Temp\printSaver.mdb"
    Private Const ReportCopy As String = "C:\Temp\report.mdb"
    ''' <summary>
    ''' The expected period is built with the same "short date" Format call, so it follows the
    ''' current culture rather than a fixed pattern; under en-US it reads "1/5/2026 - 6/30/2026".
    ''' </summary>
    Private Shared ReadOnly Period As String = Format(#1/5/2026#, "short date") & " - " & Format(#6/30/2026#, "short date")

    ''' <summary>
    ''' Step 3 over a range from the sample's second job's day to its fifth's.
    ''' </summary>
    Private Sub UpdateFrom5JanuaryTo30June(ByVal form As Form1)
        form.DateTimePicker1.Value = #1/5/2026#
        form.DateTimePicker2.Value = #6/30/2026#
        form.TextBox1.Text = "dd.MM.yyyy"
        form.cmdUpdate.PerformClick()
    End Sub

    <Fact>
    Public Sub StartMakesTheFoldersAndCopiesTheSampleOnlyOnce()
        Start()
        Assert.True(Directory.Exists("C:\Temp") AndAlso Directory.Exists("C:\czdata"))
        ' This marker shows whether the second Start replaced the report copy: the assertion only
        ' passes if "kept" survives.
        Execute(ReportCopy, "UPDATE Report SET ReportDate = 'kept'")

        Start()

        Assert.Equal({"kept"}, Rows(ReportCopy, "SELECT ReportDate FROM Report"))
    End Sub

    <Fact>
    Public Sub UpdateTrimsACopyOfTheMasterToTheRangeInTheChosenFormat()
        Dim form As Form1 = Start()
        IO.File.Copy(AppPath & "printSaver_Sample.mdb", Master)

        UpdateFrom5JanuaryTo30June(form)

        ' Only the four jobs inside 5 January to 30 June remain, and their dates are rewritten in
        ' the dd.MM.yyyy pattern typed into TextBox1.
        Assert.Equal({"05.01.2026", "14.02.2026", "02.03.2026", "30.06.2026"}, Rows(Working, "SELECT SumittedDate FROM printJobs ORDER BY JobID"))
        Assert.Equal({"01/10/2026"}, Rows(Working, "SELECT TransactionDate FROM Deposit"))
        Assert.Equal({Period}, Rows(Working, "SELECT ReportDate FROM Report"))
        ' Byte equality with the sample proves that the update changed only the working copy and
        ' left the master as it was copied.
        Assert.Equal(IO.File.ReadAllBytes(AppPath & "printSaver_Sample.mdb"), IO.File.ReadAllBytes(Master))
    End Sub

    <Fact>
    Public Sub UpdateTrimsADatabaseWithoutDepositTable()
        Dim form As Form1 = Start()
        IO.File.Copy(AppPath & "printSaver_Sample.mdb", Master)
        Execute(Master, "DROP TABLE Deposit")

        UpdateFrom5JanuaryTo30June(form)

        Assert.Equal(4, Rows(Working, "SELECT JobID FROM printJobs").Count)
        Assert.Equal({Period}, Rows(Working, "SELECT ReportDate FROM Report"))
    End Sub

    <Fact>
    Public Sub UpdateWithoutMasterChangesNothing()
        Dim form As Form1 = Start()

        UpdateFrom5JanuaryTo30June(form)

        Assert.False(IO.File.Exists(Working))
        ' An empty ReportDate shows that the report copy got no period when there was no master to
        ' trim.
        Assert.Equal({""}, Rows(ReportCopy, "SELECT ReportDate FROM Report"))
    End Sub

    <Fact>
    Public Sub UpdateInSqlServerModeOnlyStampsThePeriodIntoTheReportCopy()
        ' Start writes this pipe-separated line to Config\sqlsetting before Form1 is made, which
        ' sets SQL Server mode for this test.
        Dim form As Form1 = Start("0|dbhost|sa|secret|PrintSaver|SQL Server Authentication")
        IO.File.Copy(AppPath & "printSaver_Sample.mdb", Master)

        UpdateFrom5JanuaryTo30June(form)

        Assert.False(IO.File.Exists(Working))
        Assert.Equal({Period}, Rows(ReportCopy, "SELECT ReportDate FROM Report"))
        ' PrintedDate keeps its sample text, so in this mode only the period is written.
        Assert.Equal({"Printed Date"}, Rows(ReportCopy, "SELECT PrintedDate FROM Report"))
    End Sub
End Class
