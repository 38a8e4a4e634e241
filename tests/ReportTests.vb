''' <summary>
''' Drives the main form through report selection and export and checks what it shows, writes and
''' reports. Start opens the form either with no connection line or with one in the pipe-separated
''' form that the settings dialog saves, and Shown gives the text of the displayed report. Status
''' and Export wrap the base class helpers: Status reads the connection result from the settings
''' dialog, and Export clicks Export and captures the message box it raises.
''' </summary>
Public Class ReportTests
    Inherits ProgramTest

    Private Const SqlServer As String = "0|dbhost|sa|secret|PrintSaver|SQL Server Authentication"

    ''' <summary>
    ''' Cancels after reading, so looking at the status saves nothing.
    ''' </summary>
    Private Shared Function Status(ByVal form As Form1) As String
        Dim text As String = Nothing
        OpenSettings(form, Sub(settings)
                               text = settings.TextBox6.Text
                               settings.Cancel.PerformClick()
                           End Sub)
        Return text
    End Function

    ''' <summary>
    ''' Clicks Export and returns the message that it shows.
    ''' </summary>
    Private Shared Function Export(ByVal form As Form1) As String
        Dim message As String = Nothing
        ' Closing the modal box inside the handler lets the click return.
        Answer(Sub() form.Button1.PerformClick(), Sub(box)
                                                      message = MessageText(box)
                                                      box.Close()
                                                  End Sub)
        Return message
    End Function

    <Fact>
    Public Sub PickingAReportInLocalModeShowsItsFile()
        Dim form As Form1 = Start()

        form.SelectReport.SelectedIndex = 3

        Assert.StartsWith(Title("3"), Shown(form))
        Assert.Contains("Table printJobs: printJobs on C:\Temp\printSaver.mdb", Shown(form))
    End Sub

    <Fact>
    Public Sub PickingAReportInSqlServerModeAppliesTheLogonAndTheDates()
        Dim form As Form1 = Start(SqlServer)
        form.DateTimePicker1.Value = #1/5/2026#
        form.DateTimePicker2.Value = #6/30/2026#
        form.TextBox1.Text = "MM/dd/yyyy"

        form.SelectReport.SelectedIndex = 8

        ' In SQL Server mode the same list index selects the s-prefixed report, so index 8 gives
        ' s8.
        Assert.StartsWith(Title("s8"), Shown(form))
        Assert.Contains("DateFrom: 01/05/2026", Shown(form))
        Assert.Contains("DateTo: 06/30/2026", Shown(form))
        Assert.Contains("DateFormat: m", Shown(form))
        Assert.Contains("Table PrintJobs: PrintSaver.dbo.PrintJobs on dbhost", Shown(form))
        Assert.Equal("Connection OK", Status(form))

        form.SelectReport.SelectedIndex = 3

        Assert.StartsWith(Title("s3"), Shown(form))
        ' Switching to report 3 must not carry the date format over from report 8.
        Assert.DoesNotContain("DateFormat", Shown(form))
    End Sub

    <Fact>
    Public Sub PickingAReportWithoutServerTellsTheConnectionFailed()
        ' The second field, the server, is empty.
        Dim form As Form1 = Start("0||sa|secret|PrintSaver|SQL Server Authentication")

        form.SelectReport.SelectedIndex = 0

        Assert.Equal("Connection Failed", Status(form))
    End Sub

    <Fact>
    Public Sub ExportWritesEachFormatUnderExported()
        Dim form As Form1 = Start()
        Dim exported As String = Application.StartupPath & "\Exported\"
        Dim targets() As String = {"RichTextFormat.rtf", "PortableDoc.pdf", "Word.doc", "Excel.xls", "Report.rpt", "Html32Folder/HTML32.html", "Html40Folder/HTML40.html"}
        Dim formats() As String = {"RichText", "PortableDocFormat", "WordForWindows", "Excel", "CrystalReport", "HTML32", "HTML40"}
        For i As Integer = 0 To 6
            Dim target As String = exported & targets(i)
            ' Deleting first means the file read below must have been written by this export.
            If IO.File.Exists(target) Then IO.File.Delete(target)
            form.ComboBox1.SelectedIndex = i

            Assert.Equal("Report exported successfully.", Export(form))
            Assert.Contains("Format: " & formats(i), IO.File.ReadAllText(target))
        Next

        ' A format typed in, rather than picked from the list, must not export.
        form.ComboBox1.Text = "Plain text (TXT)"

        Assert.NotEqual("Report exported successfully.", Export(form))
    End Sub
End Class
