' Exports a Crystal report to disk and carries out report requests that arrive as a file. A button
' click exports Pages.rpt in the format chosen in ComboBox1 into an Exported folder beside the
' executable. On each timer tick the handler looks for a request file in the config folder under
' TextBox3 and renames it. It then reads one line of dates, report numbers and a text value into
' the form's controls and exports each listed report in turn. Once a request has been handled, the
' request files are deleted and the program ends.
Imports System.IO
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call ExportReport()
    End Sub

    'Exports The Report
    Public Sub ExportReport()

        ' Exports always go to StartupPath\Exported\, and the trailing backslash lets the file
        ' names below be appended directly.
        Dim exportPath As String = System.Windows.Forms.Application.StartupPath & "\" & "Exported" & "\"

        If Not Directory.Exists(exportPath) Then
            Directory.CreateDirectory(exportPath)
        End If

        Dim reportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument
        reportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' App_Path() is joined without a separator here and before "Report\" below, so its value
        ' must end with a backslash.
        Call reportDocument.Load(App_Path() + "Pages.rpt")
        crystalReportViewer.ReportSource = reportDocument
        crDiskFileDestinationOptions = New CrystalDecisions.Shared.DiskFileDestinationOptions
        crExportOptions = reportDocument.ExportOptions

        ' The case text must match a ComboBox1 entry exactly; any other text sets no format or
        ' destination, and Export then runs with the options the loaded report already carries.
        Select Case ComboBox1.Text
            Case "Rich Text (RTF)"
                ' Each disk format writes one fixed file name in exportPath, e.g. the Word case
                ' writes Exported\Word.doc.
                crDiskFileDestinationOptions.DiskFileName = exportPath & "RichTextFormat.rtf"
                With reportDocument.ExportOptions

                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.RichText

                    .DestinationOptions = crDiskFileDestinationOptions

                End With

            Case "Portable Document (PDF)"
                crDiskFileDestinationOptions.DiskFileName = exportPath & "PortableDoc.pdf"
                With crExportOptions
                    .DestinationOptions = crDiskFileDestinationOptions
                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                End With

            Case "MS Word (DOC)"
                crDiskFileDestinationOptions.DiskFileName = exportPath & "Word.doc"
                With reportDocument.ExportOptions

                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.WordForWindows

                    .DestinationOptions = crDiskFileDestinationOptions

                End With

            Case "MS Excel (XLS)"
                crDiskFileDestinationOptions.DiskFileName = exportPath & "Excel.xls"
                With reportDocument.ExportOptions

                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.Excel

                    .DestinationOptions = crDiskFileDestinationOptions

                End With

            Case "Crystal Report (RPT)"
                crDiskFileDestinationOptions.DiskFileName = exportPath & "Report.rpt"
                With reportDocument.ExportOptions

                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.CrystalReport

                    .DestinationOptions = crDiskFileDestinationOptions

                End With

            Case "HTML 3.2 (HTML)"
                ' The HTML cases take their location from HTMLBaseFolderName and HTMLFileName and
                ' leave the disk destination options unset.
                Dim crHTMLFormatOptions As New CrystalDecisions.Shared.HTMLFormatOptions()

                With crExportOptions
                    .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.HTML32
                End With

                With crHTMLFormatOptions
                    .HTMLBaseFolderName = exportPath & "Html32Folder"
                    .HTMLFileName = "HTML32.html"
                    ' HTML 3.2 output is one document without page navigation.
                    .HTMLEnableSeparatedPages = False
                    .HTMLHasPageNavigator = False
                End With

                crExportOptions.FormatOptions = crHTMLFormatOptions

            Case "HTML 4.0 (HTML)"
                Dim crHTMLFormatOptions As New CrystalDecisions.Shared.HTMLFormatOptions()

                With crExportOptions
                    .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.HTML40
                End With

                With crHTMLFormatOptions
                    .HTMLBaseFolderName = exportPath & "Html40Folder"
                    .HTMLFileName = "HTML40.html"
                    ' HTML 4.0 output is split into separate pages with a navigator, limited to
                    ' report pages 1 through 3.
                    .HTMLEnableSeparatedPages = True
                    .HTMLHasPageNavigator = True
                    .FirstPageNumber = 1
                    .LastPageNumber = 3
                End With

                crExportOptions.FormatOptions = crHTMLFormatOptions

        End Select

        ' An export failure is shown in a message box and not passed on to the caller.
        Try
            reportDocument.Export()
            MsgBox("Report exported successfully.")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        reportDocument = Nothing

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Any error from here on is ignored and execution continues at the next statement; only a
        ' request line that cannot be read is shown.
        On Error Resume Next

        Dim fso, f1, f, a, r
        fso = CreateObject("Scripting.FileSystemObject")

        ' TextBox3 must end with a path separator, since "config\" is appended directly.
        If fso.FileExists(TextBox3.Text & "config\autoreport") Then

            ' Renaming the request before reading it stops later ticks from finding it again,
            ' including ticks that can run during the DoEvents calls below.
            fso.MoveFile(TextBox3.Text & "config\autoreport", TextBox3.Text & "config\autoreport1")

            If fso.FileExists(TextBox3.Text & "config\autoreport1") Then
                a = fso.OpenTextFile(TextBox3.Text & "config\autoreport1", ForReading, 0)

                ' Clearing first means the check after parsing sees only errors raised while
                ' reading and splitting the request line.
                Err.Clear()
                Dim Info() As String = Split(a.ReadLine, "|")

                a.Close()

                ' Fields are start date, end date, comma-separated report numbers and a trimmed
                ' text value for TextBox4; a third field of "1,3" gives SelList {"1","3"}.
                DateTimePicker1.Value = CDate(Info(0))
                DateTimePicker2.Value = CDate(Info(1))
                Dim SelList() As String = Split(Info(2), ",")
                TextBox4.Text = Trim(Info(3))
                ' A line with too few fields or a date that does not parse exports nothing: the
                ' error is shown, then the request is removed as after a run.
                If Err.Number <> 0 Then
                    MsgBox("The report request could not be read: " & Err.Description)
                    ReDim SelList(-1)
                End If

                ' The database routines run once per request, and only when at least one report
                ' number is listed.
                If UBound(SelList) >= 0 Then

                    Call AutoSelectDB()
                    Call AutocmdUpdate()

                End If

                Dim i As Integer
                Dim selrec As String
                For i = 0 To UBound(SelList)
                    TextBox6.Text = SelList(i)
                    ' Request numbers are one-based and selrec is zero-based: "3" becomes "2",
                    ' which picks the third SelectReport item and names the file Report\2.rpt or
                    ' Report\s2.rpt.
                    selrec = CStr(CDbl(SelList(i)) - 1)
                    ' These replacements turn the item text into a name of underscores and
                    ' letters; "Sales / Month (A)" becomes "Sales_Month (A)", then "Sales_Month A"
                    ' once the parentheses go, then "Sales_Month_A" in TextBox5.
                    Dim reportName As String = Replace(SelectReport.Items.Item(CInt(selrec)), " / ", "_")
                    Dim SelectReportnew As String = Replace(reportName, ". ", "_")
                    Dim SelectReportnew1 As String = Replace(SelectReportnew, " - ", "_")
                    Dim SelectReportnew2 As String = Replace(SelectReportnew1, "(", "")
                    Dim SelectReportnew3 As String = Replace(SelectReportnew2, ")", "")
                    Dim SelectReportnew4 As String = Replace(SelectReportnew3, " & ", "_")

                    TextBox5.Text = Replace(SelectReportnew4, " ", "_")
                    ' The AccessSel option chooses between two report sets: numbered files copied
                    ' over Pages.rpt, or "s"-prefixed files loaded directly.
                    If translate.AccessSel.Checked = True Then


                        crystalReportViewer.ReportSource = App_Path() & "Report\" & selrec & ".rpt"

                        ' A missing report file leaves the handler at once, so later reports are
                        ' not exported and the request file, now named autoreport1, stays in
                        ' place.
                        If Not fso.FileExists(App_Path() & "Report\" & selrec & ".rpt") Then Exit Sub

                        f = fso.GetFile(App_Path() & "Report\" & selrec & ".rpt")
                        ' Pages.rpt is overwritten with the chosen report before AutoExportReport
                        ' is called.
                        f.Copy(App_Path() & "Pages.rpt")

                        AutoExportReport()
                        ' DoEvents lets the form process messages between reports.
                        System.Windows.Forms.Application.DoEvents()


                    Else


                        Dim reportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument
                        reportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument

                        ' This branch builds its own ReportDocument per report and passes it with
                        ' the index to AutoSetupExportReport.
                        reportDocument.Load(App_Path() & "Report\s" & selrec & ".rpt")

                        Call AutoSetupExportReport(reportDocument, selrec)

                        System.Windows.Forms.Application.DoEvents()

                    End If
                Next

                ' This file is created once, after all listed reports, and nothing is written to
                ' it here.
                If Not fso.FileExists("C:\czdata\reportr") Then
                    a = fso.CreateTextFile("C:\czdata\reportr")
                End If

                'delete autoreport1 file 
                If fso.FileExists(TextBox3.Text & "config\autoreport1") Then
                    f1 = fso.GetFile(TextBox3.Text & "config\autoreport1")
                    f1.delete()
                End If

                'delete autoreport file
                If fso.FileExists(TextBox3.Text & "config\autoreport") Then
                    f = fso.GetFile(TextBox3.Text & "config\autoreport")
                    f.delete()
                End If

            End If

            ' End stops the whole application once a request file has been found, whether or not
            ' its line could be read.
            fso = Nothing
            End

        End If

        ' This is reached only on ticks where no request file was present.
        fso = Nothing

    End Sub

End Class
