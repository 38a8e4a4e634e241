' Runs the unattended steps of the print tracker: choosing the master database, trimming and
' re-dating print-job data for the picked date range, and exporting a Crystal report to disk.
' AutocmdUpdate works on Access copies under C:\Temp. It switches the Windows short date format to
' MM/dd/yyyy while it deletes rows outside the range and rewrites dates, then sets the format to
' the pattern in TextBox1. AutoSetupExportReport points the report's PrintJobs table at the SQL
' connection and fills its parameters from the same two date pickers. It then writes the output
' into a folder for that range, under a root read from config\reportdir. The two pickers,
' TextBox1's date pattern and the install folder in TextBox3 tie these steps together.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Data.SqlClient
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The unattended run's step 2: the tracker's own database in its folder (TextBox3) becomes the
    ''' master copy, without asking.
    ''' </summary>
    Private Sub AutoSelectDB()
        ' TextBox3 has to end with a path separator, because the file name is appended to it
        ' directly; the same holds for the config path in AutoSetupExportReport.
        CopyMasterDB(TextBox3.Text & "printSaver.mdb")
    End Sub

    ''' <summary>
    ''' Writes the chosen date range into the data the report reads. With AccessSel checked, it
    ''' works on C:\Temp\printSaver.mdb, copied fresh from printSaverAll.mdb, so each run starts
    ''' from the full job history. Otherwise it only stamps the range into C:\Temp\report.mdb.
    ''' </summary>
    Private Sub AutocmdUpdate()
        Dim sConnect As String
        Dim sConnect1 As String
        Dim sConnect2 As String
        Dim sConn As New ADODB.Connection
        Dim sConn1 As New ADODB.Connection
        Dim sConn2 As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim cmd1 As New ADODB.Command
        Dim cmd2 As New ADODB.Command

        ' From here on, an error in any statement is ignored and execution continues with the next
        ' statement, so the caller never learns that a step failed.
        On Error Resume Next

        ' Broadcast to top-level windows after each SetLocaleInfo, so running programs pick up the
        ' changed short date format.
        Const WM_WININICHANGE As Int32 = &H1A

        Dim strString As String
        Dim lngLCID As Long
        Dim lngRet As Long

        ' Built before the locale is switched below, so the range text uses the short date format
        ' in effect on entry, not MM/dd/yyyy. Both branches write it to Report.ReportDate.
        Dim strDate As String = Format(DateTimePicker1.Value, "short date") + " - " + Format(DateTimePicker2.Value, "short date")

        If translate.AccessSel.Checked = True Then
            '**** Get the current Regional settings.
            Dim fso As Object
            fso = CreateObject("Scripting.FileSystemObject")
            ' Without the full-history database there is nothing to trim, so the method ends
            ' before touching the locale or any data.
            If Not fso.FileExists("C:\Temp\printSaverAll.mdb") Then Exit Sub
            Dim myFile As Object
            myFile = fso.GetFile("C:\Temp\printSaverAll.mdb")
            ' Overwrites the working copy, so rows deleted on an earlier run come back before this
            ' run's range is applied.
            myFile.Copy("C:\Temp\printSaver.mdb")

            lngLCID = GetSystemDefaultLCID()

            '**** Now use GetLocaleInfo to return the short date.
            lngRet = GetLocaleInfo(lngLCID, LOCALE_SSHORTDATE, strString, Len(strString))
            '**** Change the Regional Date Settings
            Dim dResult As Boolean = SetLocaleInfo( _
            lngLCID, _
            LOCALE_SSHORTDATE, _
            "MM/dd/yyyy")

            '**** Let Windows know that the system Locale information has changed.
            PostMessage(HWND_BROADCAST, WM_WININICHANGE, 0, 0)

            ' The range boxes always get the fixed MM/dd/yyyy form, whatever the system locale.
            txtToDate.Text = Format(DateTimePicker2.Value, "MM/dd/yyyy")
            txtFromDate.Text = Format(DateTimePicker1.Value, "MM/dd/yyyy")

            sConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            sConnect = sConnect & "C:\Temp\printSaver.mdb"

            sConn.ConnectionString = sConnect
            sConn.Open()

            Dim dskSql As String
            ' Runs while the system short date is MM/dd/yyyy, the same month-first order as Jet
            ' date literals between # signs. Rows before the start day or after the end day are
            ' removed; both boundary days are kept.
            dskSql = "DELETE FROM printJobs Where CDate(SumittedDate) < #" & Format(DateTimePicker1.Value, "MM/dd/yyyy") & "# Or CDate(SumittedDate) > #" & Format(DateTimePicker2.Value, "MM/dd/yyyy") & "#"
            cmd.CommandText = dskSql
            cmd.ActiveConnection = sConn
            cmd.Execute()

            ' The UPDATE has no WHERE clause, so every Report row gets the same range text.
            dskSql = "UPDATE Report SET ReportDate = '" & strDate & "'"
            cmd.CommandText = dskSql
            cmd.ActiveConnection = sConn
            cmd.Execute()

            ' Each step opens its own connection to the same file and closes it before the next
            ' step opens another.
            cmd = Nothing
            sConn.Close()
            sConn.ConnectionString = Nothing
            sConn = Nothing

            sConnect1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            sConnect1 = sConnect1 & "C:\Temp\printSaver.mdb"
            sConn1.ConnectionString = sConnect1
            sConn1.Open()

            Dim mdtaSql As String
            ' The first pass turns every SumittedDate into MM/dd/yyyy text. The second pass then
            ' reformats from that common form into TextBox1's pattern.
            mdtaSql = "UPDATE printJobs SET SumittedDate = Format(SumittedDate, ""MM/dd/yyyy"" )"
            cmd1.CommandText = mdtaSql
            cmd1.ActiveConnection = sConn1
            cmd1.Execute()

            cmd1 = Nothing
            sConn1.Close()
            sConn1.ConnectionString = Nothing
            sConn1 = Nothing

            sConnect2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            sConnect2 = sConnect2 & "C:\Temp\printSaver.mdb"
            sConn2.ConnectionString = sConnect2
            sConn2.Open()

            Dim mdtSql As String
            Dim dfmt As String = TextBox1.Text
            ' Single quotes in the user's pattern are doubled so it stays one SQL string literal.
            ' Example: with TextBox1 set to dd/MM/yyyy, text 03/15/yyyy from the first pass
            ' becomes 15/03/yyyy.
            mdtSql = "UPDATE printJobs SET SumittedDate = Format(SumittedDate, '" + dfmt.Replace("'", "''") + "' )"
            cmd2.CommandText = mdtSql
            cmd2.ActiveConnection = sConn2
            cmd2.Execute()

            cmd2 = Nothing
            sConn2.Close()
            sConn2.ConnectionString = Nothing
            sConn2 = Nothing

            '**** Change the Regional Date Settings
            Dim bResult As Boolean = SetLocaleInfo( _
            lngLCID, _
            LOCALE_SSHORTDATE, _
            TextBox1.Text)

            '**** Let Windows know that the system Locale information has changed.
            PostMessage(HWND_BROADCAST, WM_WININICHANGE, 0, 0)
        Else
            ' Without the Access option, only the report header changes: no rows are trimmed and
            ' the locale is left as it was.
            txtToDate.Text = Format(DateTimePicker2.Value, "MM/dd/yyyy")
            txtFromDate.Text = Format(DateTimePicker1.Value, "MM/dd/yyyy")

            sConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            sConnect = sConnect & "C:\Temp\report.mdb"
            sConn.ConnectionString = sConnect
            sConn.Open()

            Dim rptSql As String
            rptSql = "UPDATE Report SET ReportDate = '" + strDate + "'"
            cmd.CommandText = rptSql
            cmd.ActiveConnection = sConn
            cmd.Execute()

            cmd = Nothing
            sConn.Close()
            sConn.ConnectionString = Nothing
            sConn = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Prepares a loaded Crystal report for an unattended run. It redirects PrintJobs to the SQL
    ''' database, fills the date parameters, shows the report in the viewer and, when a report
    ''' directory is configured, exports it to disk. Returns False only when setting a table
    ''' location throws. A failed connection test only changes the status text and a failed export
    ''' only raises a message box; both still return True.
    ''' </summary>
    Private Function AutoSetupExportReport(ByRef objCrystalReportDocument As ReportDocument, ByRef reportnum As String) As Boolean
        Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim Connected As Boolean
        Dim Failed As Boolean = False
        Dim crConnInfo As ConnectionInfo = GetConnectionInfo()

        Dim db As CrystalDecisions.CrystalReports.Engine.Database
        db = objCrystalReportDocument.Database
        Dim Tables As CrystalDecisions.CrystalReports.Engine.Tables
        Tables = db.Tables

        ' Only a table named exactly PrintJobs is redirected; any other table keeps the connection
        ' stored in the report.
        For Each crTable In Tables
            If crTable.Name = "PrintJobs" Then
                Dim crTableLogonInfo As TableLogOnInfo = crTable.LogOnInfo
                crTableLogonInfo.ConnectionInfo = crConnInfo
                crTable.ApplyLogOnInfo(crTableLogonInfo)
                ' The location is database, dbo schema and table name: a DatabaseName of printDB
                ' gives printDB.dbo.PrintJobs.
                Dim location As String = crConnInfo.DatabaseName & ".dbo." & crTable.Name
                Try
                    crTable.Location = location
                Catch ex As Exception
                    Failed = True
                End Try
                ' The result appears only in translate.TextBox6 and does not affect the return
                ' value.
                Try
                    Connected = crTable.TestConnectivity()
                    If Connected = True Then
                        translate.TextBox6.Text = "Connection OK"
                    Else
                        translate.TextBox6.Text = "Connection Failed"
                    End If
                Catch ex As Exception
                    translate.TextBox6.Text = "Connection Failed: " + ex.ToString
                End Try
            End If
        Next

        Dim ParameterFields As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions
        ParameterFields = objCrystalReportDocument.DataDefinition.ParameterFields
        ' Both dates are passed as MM/dd/yyyy strings, independent of the system locale, so the
        ' report receives a fixed month-first order.
        Dim param1 As String = Format(DateTimePicker1.Value, "MM/dd/yyyy")
        Dim param2 As String = Format(DateTimePicker2.Value, "MM/dd/yyyy")
        Dim paramField1 As ParameterFieldDefinition
        ' Load Parameters with values
        Dim parameterValue1 As CrystalDecisions.Shared.ParameterValues
        Dim discreteVal1 As CrystalDecisions.Shared.ParameterDiscreteValue
        paramField1 = ParameterFields.Item("DateFrom")
        parameterValue1 = paramField1.CurrentValues
        discreteVal1 = New CrystalDecisions.Shared.ParameterDiscreteValue
        discreteVal1.Value = param1
        ' The fetched CurrentValues is extended locally; the report sees the new value only after
        ' ApplyCurrentValues.
        parameterValue1.Add(discreteVal1)
        paramField1.ApplyCurrentValues(parameterValue1)

        Dim paramField2 As ParameterFieldDefinition
        ' Load Parameters with values
        Dim parameterValue2 As CrystalDecisions.Shared.ParameterValues
        Dim discreteVal2 As CrystalDecisions.Shared.ParameterDiscreteValue
        paramField2 = ParameterFields.Item("DateTo")
        parameterValue2 = paramField2.CurrentValues
        discreteVal2 = New CrystalDecisions.Shared.ParameterDiscreteValue
        discreteVal2.Value = param2
        parameterValue2.Add(discreteVal2)
        paramField2.ApplyCurrentValues(parameterValue2)

        ' Only the report numbers listed here get a DateFormat value; for any other number that
        ' parameter is not looked up at all.
        If reportnum = "8" Or reportnum = "9" Or reportnum = "10" Or reportnum = "11" Or reportnum = "23" Or reportnum = "24" _
            Or reportnum = "25" Or reportnum = "26" Or reportnum = "27" Or reportnum = "28" Or reportnum = "29" _
            Or reportnum = "30" Or reportnum = "31" Or reportnum = "32" Or reportnum = "33" Or reportnum = "34" _
            Or reportnum = "35" Or reportnum = "36" Or reportnum = "37" Or reportnum = "38" Or reportnum = "39" _
            Or reportnum = "42" Or reportnum = "43" Or reportnum = "52" Or reportnum = "53" Or reportnum = "54" _
            Or reportnum = "55" Or reportnum = "56" Or reportnum = "57" Or reportnum = "58" Or reportnum = "59" _
            Or reportnum = "60" Or reportnum = "61" Or reportnum = "62" Or reportnum = "63" Or reportnum = "72" _
            Or reportnum = "73" Or reportnum = "74" Or reportnum = "75" Or reportnum = "76" Or reportnum = "77" _
            Or reportnum = "78" Or reportnum = "79" Or reportnum = "80" Or reportnum = "81" Or reportnum = "82" _
            Or reportnum = "83" Or reportnum = "91" Or reportnum = "92" Or reportnum = "93" Or reportnum = "94" _
            Or reportnum = "95" Or reportnum = "96" Or reportnum = "97" Or reportnum = "98" Or reportnum = "99" _
            Then

            Dim paramField2a As ParameterFieldDefinition
            ' Load Parameters with values
            Dim parameterValue2a As CrystalDecisions.Shared.ParameterValues
            Dim discreteVal2a As CrystalDecisions.Shared.ParameterDiscreteValue
            paramField2a = ParameterFields.Item("DateFormat")
            parameterValue2a = paramField2a.CurrentValues
            discreteVal2a = New CrystalDecisions.Shared.ParameterDiscreteValue
            ' First character of the date pattern, lower-cased: dd/MM/yyyy gives d, MM/dd/yyyy
            ' gives m and yyyy-MM-dd gives y. An empty TextBox1 gives an empty string.
            discreteVal2a.Value = Microsoft.VisualBasic.Left(TextBox1.Text, 1).ToLower
            parameterValue2a.Add(discreteVal2a)
            paramField2a.ApplyCurrentValues(parameterValue2a)

        End If

        ' The viewer gets the report before any export, so it is shown even when no report
        ' directory is configured.
        crystalReportViewer.ReportSource = objCrystalReportDocument
        Dim fso As Object
        fso = CreateObject("Scripting.FileSystemObject")
        ' Export happens only when config\reportdir exists in the install folder; its first line
        ' is the root folder for all exported reports.
        If fso.FileExists(TextBox3.Text + "config\reportdir") Then
            Dim reportDir As Object
            reportDir = fso.OpenTextFile(TextBox3.Text + "config\reportdir", ForReading, False)
            Dim reportRoot As String = reportDir.ReadLine
            reportDir.close()

            Dim directoryName As String
            ' The folder name is month, day and year of the start, an underscore, then the same
            ' for the end. A range from month 03 day 01 to month 03 day 31 gives
            ' 0301yyyy_0331yyyy.
            directoryName = Format(DateTimePicker1.Value, "MM") + Format(DateTimePicker1.Value, "dd") + Format(DateTimePicker1.Value, "yyyy") + "_" + Format(DateTimePicker2.Value, "MM") + Format(DateTimePicker2.Value, "dd") + Format(DateTimePicker2.Value, "yyyy")
            Dim rootPath As String
            ' Created once and reused by later exports of the same range.
            ' FileSystemObject.CreateFolder makes only the last level, so reportRoot must already
            ' exist.
            If Not fso.FolderExists(reportRoot + "\" + directoryName) Then
                fso.CreateFolder(reportRoot + "\" + directoryName)
            End If

            rootPath = reportRoot + "\" + directoryName + "\"

            ' Form-level options objects. crExportOptions is the report's own ExportOptions, so
            ' the cases below change the same settings whether they use this variable or call
            ' ExportOptions() again.
            crDiskFileDestinationOptions = New DiskFileDestinationOptions
            crExportOptions = objCrystalReportDocument.ExportOptions()

            ' TextBox4 holds the file extension, or the HTML 3.2 label. Single-file outputs are
            ' named from TextBox6's text, an underscore, the range folder name and the extension,
            ' all inside the range folder.
            Select Case TextBox4.Text ' File Type to export to
                Case ".rtf"
                    '.rtf 
                    crDiskFileDestinationOptions.DiskFileName = rootPath & TextBox6.Text & "_" & directoryName & ".rtf" '***CHANGE HERE FOR FILE TYPE
                    With objCrystalReportDocument.ExportOptions()
                        .ExportDestinationType = ExportDestinationType.DiskFile '***CHANGE HERE FOR DESTINATION TYPE
                        .ExportFormatType = ExportFormatType.RichText     '***CHANGE HERE FOR FILE FORMAT
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With
                Case ".pdf"
                    '.pdf (Portable Document Format) 
                    crDiskFileDestinationOptions.DiskFileName = rootPath & TextBox6.Text & "_" & directoryName & ".pdf"
                    With crExportOptions
                        .DestinationOptions = crDiskFileDestinationOptions
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                    End With
                Case ".doc"
                    '.doc (Microsoft Word) 
                    crDiskFileDestinationOptions.DiskFileName = rootPath & TextBox6.Text & "_" & directoryName & ".doc"
                    With objCrystalReportDocument.ExportOptions()
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.WordForWindows
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With
                Case ".xls"
                    '.xls (Microsoft Excel) 
                    crDiskFileDestinationOptions.DiskFileName = rootPath & TextBox6.Text & "_" & directoryName & ".xls"
                    With objCrystalReportDocument.ExportOptions()
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.Excel ' change this for the format you want to export to.
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With
                Case ".rpt"
                    '.rpt (Crystal Report) 
                    crDiskFileDestinationOptions.DiskFileName = rootPath & TextBox6.Text & "_" & directoryName & ".rpt"
                    With objCrystalReportDocument.ExportOptions()
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.CrystalReport
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With
                ' HTML exports write into a folder instead of a DiskFileName. This one always uses
                ' Html32Folder, holding one unsplit page, HTML32.html.
                Case "HTML 3.2 (HTML)"
                    '.html 
                    Dim HTML32FormatOptions As New HTMLFormatOptions()
                    With crExportOptions
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.HTML32
                    End With
                    With HTML32FormatOptions
                        .HTMLBaseFolderName = rootPath & "Html32Folder"
                        .HTMLFileName = "HTML32.html"
                        .HTMLEnableSeparatedPages = False
                        .HTMLHasPageNavigator = False
                    End With
                    crExportOptions.FormatOptions = HTML32FormatOptions
                ' Uses a folder named after TextBox6, with index.html and separate pages linked by
                ' a page navigator, numbered from 1.
                Case ".html"
                    '.html 
                    Dim HTML40FormatOptions As New HTMLFormatOptions()
                    With crExportOptions
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.HTML40
                    End With
                    With HTML40FormatOptions
                        .HTMLBaseFolderName = rootPath & TextBox6.Text
                        .HTMLFileName = "index.html"
                        .HTMLEnableSeparatedPages = True
                        .HTMLHasPageNavigator = True
                        .FirstPageNumber = 1
                    End With
                    crExportOptions.FormatOptions = HTML40FormatOptions
            End Select

            ' MsgBox is modal, so a failed export waits for someone to dismiss the box before the
            ' unattended run continues.
            Try
                objCrystalReportDocument.Export()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        Return Not Failed
    End Function

End Class
