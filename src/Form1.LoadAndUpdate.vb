' Drives a report-export form: on load it fills the export-format list, sets a default date range,
' reads the system short-date pattern into TextBox1, prepares working folders and files under
' C:\Temp, and restores the Access or SQL choice from Config\sqlsetting. The checked state of
' translate.AccessSel routes both the Update step and report selection. In Access mode the steps
' must run in order: SelectDB copies a chosen database to C:\Temp\printSaverAll.mdb. Update then
' rebuilds C:\Temp\printSaver.mdb from that copy, trims it to the picked range and rewrites its
' dates. Only after that does picking a report load the matching .rpt file.
Imports ADODB
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Measures each item in the combo's font and returns the widest, in pixels, converted with
    ''' CInt; an empty list returns 0. The 1x1 bitmap exists only to obtain a Graphics object for
    ''' MeasureString, and the loop variable is typed String, so items are expected to be strings.
    ''' </summary>
    Private Function GetLongestItemWidth(ByVal combo As ComboBox) As Integer
        Dim bmp As New Bitmap(1, 1)
        Dim g As Graphics = Graphics.FromImage( _
              bmp)
        Dim wid As Integer
        Dim max_wid As Integer = 0
        Dim txt As String
        Dim sz As SizeF
        For Each txt In combo.Items
            sz = g.MeasureString(txt, combo.Font)
            wid = CInt(sz.Width)
            If wid > max_wid Then max_wid = wid
        Next txt
        g.Dispose()
        bmp.Dispose()
        GetLongestItemWidth = max_wid
    End Function

    ''' <summary>
    ''' The selected index becomes the file name. Index 3 in Access mode gives Report\3.rpt under
    ''' the application folder, handed to the viewer as a path. Otherwise Report\s3.rpt is loaded
    ''' into a ReportDocument and passed with its number to SetupReport. Because of On Error Resume
    ''' Next, a missing file raises nothing here.
    ''' </summary>
    Private Sub SelectReport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectReport.SelectedIndexChanged
        On Error Resume Next
        Dim Path As String
        Dim reportNumber As String
        reportNumber = CStr(SelectReport.SelectedIndex)
        If translate.AccessSel.Checked = True Then
            Path = App_Path()
            crystalReportViewer.ReportSource = Path & "Report\" & reportNumber & ".rpt"
        Else
            Dim report As New ReportDocument
            Path = App_Path()
            report.Load(Path & "Report\s" & reportNumber & ".rpt")
            SetupReport(report, reportNumber)
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim FSO As Object
        With ComboBox1.Items
            .Add("Rich Text (RTF)")
            .Add("Portable Document (PDF)")
            .Add("MS Word (DOC)")
            .Add("MS Excel (XLS)")
            .Add("Crystal Report (RPT)")
            .Add("HTML 3.2 (HTML)")
            .Add("HTML 4.0 (HTML)")
        End With
        ' Makes the first format, RTF, the default choice.
        ComboBox1.SelectedIndex = 0

        Dim range As String
        Dim intMonth As Integer
        Dim intYear As Integer
        intMonth = Month(Today)
        intYear = Year(Today)

        ' Default range runs from January 1 of the current year through today.
        DateTimePicker1.Value = DateSerial(intYear, 1, 1)
        DateTimePicker2.Value = Today

        Dim Chars As Int32
        Dim lCID As Int32
        lCID = GetSystemDefaultLCID()
        'get the lenght of the returned string 
        Chars = GetLocaleInfo(lCID, LOCALE_SSHORTDATE, range, Len(range))
        If Chars Then
            'resize the string buffer and retrieve the information 
            range = Space(Chars)
            Chars = GetLocaleInfo(lCID, LOCALE_SSHORTDATE, range, Len(range))
        End If
        TextBox1.Text = Strings.Left(range, Chars - 1)

        ' RegValue returns Nothing when the key is absent, leaving TextBox3 empty.
        TextBox3.Text = RegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\CYTEZA Print Job Tracker", "Location")

        ' The sample database is copied to C:\Temp\report.mdb only when that file is absent, so an
        ' existing copy and its earlier changes are kept.
        FSO = CreateObject("Scripting.FileSystemObject")
        If Not FSO.FolderExists("C:\Temp") Then FSO.CreateFolder ("C:\Temp")
        If Not FSO.FolderExists("C:\czdata") Then FSO.CreateFolder("C:\czdata")
        If Not FSO.FileExists("C:\Temp\report.mdb") Then
            Dim file As Object
            file = FSO.GetFile(App_Path() & "printSaver_Sample.mdb")
            file.Copy("C:\Temp\report.mdb")
        End If
        ' The settings file's first line is pipe-separated. Field 0 equal to "1" selects Access
        ' and any other value selects SQL. Fields 1 to 5 fill translate's TextBox1 to TextBox5, so
        ' a line like 1|a|b|c|d|e is expected. Without the file, Access is the default.
        If FSO.FileExists(App_Path() & "Config\sqlsetting") Then
            FileOpen(2, App_Path() & "Config\sqlsetting", OpenMode.Input)
            Dim selection As String
            Dim temp() As String
            selection = LineInput(2)
            temp = Split(selection, "|")
            If temp(0) = "1" Then
                translate.AccessSel.Checked = True
            Else
                translate.SqlSel.Checked = True
            End If
            translate.TextBox1.Text = temp(1)
            translate.TextBox2.Text = temp(2)
            translate.TextBox3.Text = temp(3)
            translate.TextBox4.Text = temp(4)
            translate.TextBox5.Text = temp(5)
            FileClose(2)
        Else
            translate.AccessSel.Checked = True
        End If
        ' Access mode disables the connection button and the first four text boxes; TextBox5 is
        ' not touched in either branch.
        If translate.AccessSel.Checked = True Then
            translate.btnConnect.Enabled = False
            translate.TextBox1.Enabled = False
            translate.TextBox2.Enabled = False
            translate.TextBox3.Enabled = False
            translate.TextBox4.Enabled = False
            Label4.Text = "Note: If date in step 1 is changed, step 2 and step 3 need to be run again before a report is selected from the drop down list in step 4.  The sample database is located in C:\Program Files\CYTEZA Solution \CYTEZA Print Job Report\printSaver_sample.mdb. The actual database may be located in C:\Program Files\CYTEZA Solution\CYTEZA Print Job Tracker\printSaver.mdb (or CYTEZA Print Release Station\printSaver.mdb or CYTEZA Copier Tracking System\printSaver.mdb), or it may be located in C:\Users\<your_account>\AppData\Local\VirtualStore\Program Files\CYTEZA Solution\."
        Else
            translate.btnConnect.Enabled = True
            translate.TextBox1.Enabled = True
            translate.TextBox2.Enabled = True
            translate.TextBox3.Enabled = True
            translate.TextBox4.Enabled = True
            Label4.Text = "Note: If date in step 1 is changed, step 2 and step 3 need to be run again before a report is selected from the drop down list in step 4."
        End If

    End Sub
    Public Function App_Path() As String
        ' BaseDirectory ends with a path separator, which is why callers append folder names such
        ' as "Report\" directly.
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Maps the hive enum to its root key, opens the subkey read-only and returns the named value.
    ''' If the subkey does not exist, the function returns Nothing.
    ''' </summary>
    Public Function RegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String) As String
        Dim regKey As Microsoft.Win32.RegistryKey

        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                regKey = Microsoft.Win32.Registry.ClassesRoot
                Exit Select

            Case Microsoft.Win32.RegistryHive.CurrentConfig
                regKey = Microsoft.Win32.Registry.CurrentConfig
                Exit Select

            Case Microsoft.Win32.RegistryHive.CurrentUser
                regKey = Microsoft.Win32.Registry.CurrentUser
                Exit Select

            Case Microsoft.Win32.RegistryHive.DynData
                regKey = Microsoft.Win32.Registry.DynData
                Exit Select

            Case Microsoft.Win32.RegistryHive.LocalMachine
                regKey = Microsoft.Win32.Registry.LocalMachine
                Exit Select

            Case Microsoft.Win32.RegistryHive.PerformanceData
                regKey = Microsoft.Win32.Registry.PerformanceData
                Exit Select

            Case Microsoft.Win32.RegistryHive.Users
                regKey = Microsoft.Win32.Registry.Users
                Exit Select
        End Select

        Dim reg As Microsoft.Win32.RegistryKey
        reg = regKey.OpenSubKey(Key)

        'Does it exist?
        If reg IsNot Nothing Then
            RegValue = reg.GetValue(ValueName)
            reg.Close()
        End If
    End Function

    ''' <summary>
    ''' Step 2: the chosen database becomes C:\Temp\printSaverAll.mdb, the master copy that Update
    ''' trims from.
    ''' </summary>
    Private Sub SelectDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectDB.Click
        ' Only a confirmed dialog replaces the master copy.
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            CopyMasterDB(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub CopyMasterDB(ByVal source As String)
        On Error Resume Next
        Dim FSO As Object
        Dim file As Object
        FSO = CreateObject("Scripting.FileSystemObject")
        file = FSO.GetFile(source)
        ' Errors such as a locked or missing source are passed over by On Error Resume Next,
        ' leaving any earlier master in place.
        file.Copy("C:\Temp\printSaverAll.mdb")
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim DBC As New Connection
        Dim cmd As New Command
        Dim DBC1 As New Connection
        Dim cmd1 As New Command
        Dim DBC2 As New Connection
        Dim cmd2 As New Command
        On Error Resume Next

        Dim connstring As String
        Dim sqlString As String
        Dim date1 As String
        ' Range text written to the Report table, both ends in the current short-date format
        ' joined by " - ".
        date1 = Format(DateTimePicker1.Value, "short date") & " - " & Format(DateTimePicker2.Value, "short date")

        Dim range As String
        Dim iResult As Long
        Dim Result As Long
        Const WM_WININICHANGE As Integer = &H1A

        If translate.AccessSel.Checked = True Then
            Dim FSO As Object
            Dim myFile As Object
            Cursor = Cursors.WaitCursor
            FSO = CreateObject("Scripting.FileSystemObject")
            ' Without a master copy from step 2, Update quietly stops and restores the cursor.
            If Not FSO.FileExists("C:\Temp\printSaverAll.mdb") Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            myFile = FSO.GetFile("C:\Temp\printSaverAll.mdb")
            ' Every run starts from a fresh copy of the master, so trims from an earlier range
            ' never carry over into a new, wider range.
            myFile.Copy("C:\Temp\printSaver.mdb")

            Dim Chars As Int32
            Dim lCID As Int32
            lCID = GetSystemDefaultLCID()
            'get the lenght of the returned string 
            Chars = GetLocaleInfo(lCID, LOCALE_SSHORTDATE, range, Len(range))

            ' Switches the system short-date pattern to MM/dd/yyyy and broadcasts WM_WININICHANGE
            ' so running programs reload it. While that pattern is active, the CDate and Format
            ' calls inside the Jet queries read and write month-first dates. The pattern is set
            ' back from TextBox1 at the end.
            iResult = SetLocaleInfo(lCID, LOCALE_SSHORTDATE, "MM/dd/yyyy")


            Result = PostMessage(HWND_BROADCAST, WM_WININICHANGE, 0, 0)

            txtToDate.Text = Format(DateTimePicker2.Value, "MM/dd/yyyy")
            txtFromDate.Text = Format(DateTimePicker1.Value, "MM/dd/yyyy")

            connstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            connstring = connstring & "C:\Temp\printSaver.mdb"
            DBC.ConnectionString = connstring
            DBC.Open()

            ' Jet date literals between # signs are read month-first, so both bounds are formatted
            ' MM/dd/yyyy. Rows outside the inclusive range are deleted.
            sqlString = "DELETE FROM printJobs Where CDate(SumittedDate) < #" & Format(DateTimePicker1.Value, "MM/dd/yyyy") & "# Or CDate(SumittedDate) > #" & Format(DateTimePicker2.Value, "MM/dd/yyyy") & "#"
            cmd.CommandText = sqlString
            cmd.ActiveConnection = DBC
            cmd.Execute()

            ' Not every database has a Deposit table, so it is trimmed only when DoesTableExist
            ' finds it.
            If DoesTableExist("Deposit", connstring) = True Then
                sqlString = "DELETE FROM Deposit Where CDate(TransactionDate) < #" & Format(DateTimePicker1.Value, "MM/dd/yyyy") & "# Or CDate(TransactionDate) > #" & Format(DateTimePicker2.Value, "MM/dd/yyyy") & "#"
                cmd.CommandText = sqlString
                cmd.ActiveConnection = DBC
                cmd.Execute()
            End If

            ' Quotes in the range text are doubled so the SQL string literal stays intact.
            sqlString = "UPDATE Report SET ReportDate = '" & Replace(date1, "'", "''") & "'"
            cmd.CommandText = sqlString
            cmd.ActiveConnection = DBC
            cmd.Execute()
            cmd = Nothing
            DBC.Close()
            DBC.ConnectionString = Nothing
            DBC = Nothing

            connstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            connstring = connstring & "C:\Temp\printSaver.mdb"
            DBC1.ConnectionString = connstring
            DBC1.Open()
            ' First pass rewrites every SumittedDate as MM/dd/yyyy text, giving the second pass
            ' one known input layout.
            sqlString = "UPDATE printJobs SET SumittedDate = Format(SumittedDate, ""MM/dd/yyyy"" )"
            cmd1.CommandText = sqlString
            cmd1.ActiveConnection = DBC1
            cmd1.Execute()
            cmd1 = Nothing
            DBC1.Close()
            DBC1.ConnectionString = Nothing
            DBC1 = Nothing

            connstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            connstring = connstring & "C:\Temp\printSaver.mdb"
            DBC2.ConnectionString = connstring
            DBC2.Open()
            Dim dateFormat As String
            dateFormat = TextBox1.Text
            ' Second pass re-renders the dates in the pattern from TextBox1. With dd/MM/yyyy, for
            ' example, month 3 day 15 becomes 15/03 followed by the year.
            sqlString = "UPDATE printJobs SET SumittedDate = Format(SumittedDate, '" & Replace(dateFormat, "'", "''") & "' )"
            cmd2.CommandText = sqlString
            cmd2.ActiveConnection = DBC2
            cmd2.Execute()
            cmd2 = Nothing
            DBC2.Close()
            DBC2.ConnectionString = Nothing
            DBC2 = Nothing

            ' Restores the system short-date pattern from TextBox1, which holds the value read at
            ' load unless the user edited it, and broadcasts the change again.
            iResult = SetLocaleInfo(lCID, LOCALE_SSHORTDATE, TextBox1.Text)
            Result = PostMessage(HWND_BROADCAST, WM_WININICHANGE, 0, 0)
            Cursor = Cursors.Default

        Else
            ' In SQL mode only the range text in C:\Temp\report.mdb is updated; no rows are
            ' trimmed or reformatted here.
            connstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            connstring = connstring & "C:\Temp\report.mdb"
            DBC.ConnectionString = connstring
            DBC.Open()
            sqlString = "UPDATE Report SET ReportDate = '" & Replace(date1, "'", "''") & "'"
            cmd.CommandText = sqlString
            cmd.ActiveConnection = DBC
            cmd.Execute()
            cmd = Nothing
            DBC.Close()
            DBC.ConnectionString = Nothing
            DBC = Nothing
        End If

    End Sub


End Class
