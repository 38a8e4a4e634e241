' Exports a Crystal Reports document to disk and prepares report documents for the on-form viewer.
' AutoExportReport reads a report root folder from a config file, creates a subfolder named for
' the date range chosen in the two pickers, and exports Pages.rpt in the format picked in
' TextBox4. SetupReport points a report's PrintJobs table at the database given on the Translation
' form, through GetConnectionInfo, and fills the date parameters. Both that form's status box and
' its connection fields are read through the shared translate field, so it must already exist when
' SetupReport runs.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing at all when the reportdir config file is missing. Export errors are shown in a
    ''' message box and then dropped, so callers cannot tell whether a file was written.
    ''' </summary>
    Public Sub AutoExportReport()
        Dim fso, reportDir
        Dim strOutputReportName, strFileDirs As String
        Dim reportRoot As String

        'check if report folder exists
        fso = CreateObject("Scripting.FileSystemObject")
        ' TextBox3.Text is joined straight to "config\reportdir" with no separator, so it must end
        ' with a backslash.
        If fso.FileExists(TextBox3.Text + "config\reportdir") Then
            reportDir = fso.OpenTextFile(TextBox3.Text + "config\reportdir", ForReading, 0)
            ' Only the first line of the config file is used as the report root.
            reportRoot = reportDir.ReadLine
            reportDir.close()

            ' Builds MMddyyyy_MMddyyyy from the two pickers. For example, the 5th of March to the
            ' 9th of April of year Y gives "0305Y_0409Y".
            strOutputReportName = Format(DateTimePicker1.Value, "MM") & Format(DateTimePicker1.Value, "dd") & Format(DateTimePicker1.Value, "yyyy") & "_" & Format(DateTimePicker2.Value, "MM") & Format(DateTimePicker2.Value, "dd") & Format(DateTimePicker2.Value, "yyyy")

            'create directory for reports
            If Not fso.FolderExists(reportRoot & "\" & strOutputReportName) Then
                ' CreateFolder makes only the last folder level, so reportRoot itself must already
                ' exist.
                fso.CreateFolder(reportRoot & "\" & strOutputReportName)
            End If

            ' The trailing backslash lets the file names below be appended directly.
            strFileDirs = reportRoot & "\" & strOutputReportName & "\"

            Dim crReportDocument As ReportDocument
            crReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            crReportDocument.Load(App_Path() & "Pages.rpt")

            crystalReportViewer.ReportSource = crReportDocument

            'for exporting the report
            crDiskFileDestinationOptions = New DiskFileDestinationOptions()
            crExportOptions = crReportDocument.ExportOptions

            ' TextBox4.Text must match one of these labels exactly. Any other value sets no
            ' destination or format here, so Export fails and its message is shown.
            Select Case TextBox4.Text

                Case ".rtf"
                    ' The file name is the TextBox6 prefix, an underscore, the date range and the
                    ' extension. With prefix "Pages" the path ends in
                    ' "\0305Y_0409Y\Pages_0305Y_0409Y.rtf".
                    crDiskFileDestinationOptions.DiskFileName = strFileDirs & TextBox6.Text & "_" & strOutputReportName & ".rtf"
                    With crReportDocument.ExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.RichText
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With

                Case ".pdf"
                    crDiskFileDestinationOptions.DiskFileName = strFileDirs & TextBox6.Text & "_" & strOutputReportName & ".pdf"
                    With crExportOptions
                        .DestinationOptions = crDiskFileDestinationOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                    End With

                Case ".doc"
                    crDiskFileDestinationOptions.DiskFileName = strFileDirs & TextBox6.Text & "_" & strOutputReportName & ".doc"
                    With crReportDocument.ExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.WordForWindows
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With

                Case ".xls"
                    crDiskFileDestinationOptions.DiskFileName = strFileDirs & TextBox6.Text & "_" & strOutputReportName & ".xls"
                    With crReportDocument.ExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.Excel
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With

                Case ".rpt"
                    crDiskFileDestinationOptions.DiskFileName = strFileDirs & TextBox6.Text & "_" & strOutputReportName & ".rpt"
                    With crReportDocument.ExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.CrystalReport
                        .DestinationOptions = crDiskFileDestinationOptions
                    End With

                ' This HTML 3.2 case sets no DiskFileName. Output goes to a fixed Html32Folder
                ' under the range folder as one HTML32.html page, with no page navigator.
                Case "HTML 3.2 (HTML)"
                    Dim crHtmlFormatOptions As New HTMLFormatOptions()
                    With crExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.HTML32
                    End With

                    With crHtmlFormatOptions
                        .HTMLBaseFolderName = strFileDirs & "Html32Folder"
                        .HTMLFileName = "HTML32.html"
                        .HTMLEnableSeparatedPages = False
                        .HTMLHasPageNavigator = False
                    End With
                    crExportOptions.FormatOptions = crHtmlFormatOptions


                ' This HTML 4.0 case writes into a folder named after TextBox6, with index.html as
                ' the entry file. It produces separate pages with a navigator, numbered from 1.
                Case ".html"
                    Dim crHtmlFormatOptions As New HTMLFormatOptions()
                    With crExportOptions
                        .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.HTML40
                    End With

                    With crHtmlFormatOptions
                        .HTMLBaseFolderName = strFileDirs & TextBox6.Text
                        .HTMLFileName = "index.html"
                        .HTMLEnableSeparatedPages = True
                        .HTMLHasPageNavigator = True
                        .FirstPageNumber = 1
                    End With
                    crExportOptions.FormatOptions = crHtmlFormatOptions

            End Select

            Try
                crReportDocument.Export()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Opens the help page with the system's default handler for web addresses.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example/print-management/pjr_faq.htm")
    End Sub

    ''' <summary>
    ''' The Translation form is created once and reused, so values typed into it persist between
    ''' openings.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        'load translations form
        If translate Is Nothing Then
            translate = New Translation()

        End If
        ' Shows the form modally with Form1 as owner, so Form1 waits until it is closed.
        translate.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Points the report's PrintJobs table at the database from GetConnectionInfo, sets the
    ''' DateFrom and DateTo parameters from the pickers, and adds a DateFormat parameter for a fixed
    ''' set of report numbers. It then binds the document to the viewer. The result is False only
    ''' when setting the table location throws. Connectivity results are written to
    ''' translate.TextBox6 and do not change the result. translate must be assigned first, or the
    ''' calls on it raise NullReferenceException.
    ''' </summary>
    Private Function SetupReport( _
             ByRef objCrystalReportDocument As ReportDocument, _
             ByRef reportnum As String _
         ) As Boolean

        Dim bErrorOccurred As Boolean = False

        Dim tbll As CrystalDecisions.CrystalReports.Engine.Table
        Dim bConnectivity As Boolean

        Dim objConnectionInfo As ConnectionInfo = GetConnectionInfo()

        Dim objDatabase As Database = objCrystalReportDocument.Database
        Dim objTables As Tables = objDatabase.Tables
        Dim objParameterDiscreteValue As ParameterDiscreteValue
        Dim param As ParameterFieldDefinitions
        Dim defaultFromDate As String
        Dim defaultToDate As String

        For Each tbll In objTables
            ' Only the table named exactly PrintJobs is redirected. Any other tables keep the
            ' logon and location stored in the report.
            If tbll.Name = "PrintJobs" Then
                Dim objLogin As TableLogOnInfo = tbll.LogOnInfo
                objLogin.ConnectionInfo = objConnectionInfo
                tbll.ApplyLogOnInfo(objLogin)

                ' Builds a three-part name. With database "Jobs" it becomes "Jobs.dbo.PrintJobs",
                ' so the table is always looked up in the dbo schema.
                Dim strNewTableLocation As String = objConnectionInfo.DatabaseName & "." & _
                                                    "dbo" & "." & tbll.Name

                Try
                    ' Set the table location. If an error occurs, catch it and report that the report has not been set up.
                    tbll.Location = strNewTableLocation
                Catch exCrystal As Exception
                    bErrorOccurred = True
                End Try

                ' Test the database connectivity. I would like to bypass this step, 
                ' but for some reason, the logon procedure does not take if you don't test connectivity. 
                ' You may see this if you comment out this code.
                Try
                    bConnectivity = tbll.TestConnectivity()
                    If bConnectivity Then
                        translate.TextBox6.Text = "Connection OK"

                    Else
                        translate.TextBox6.Text = "Connection Failed"

                    End If
                Catch exCrystal As Exception
                    translate.TextBox6.Text = "Connection Failed: " & exCrystal.ToString()

                End Try

            End If
        Next

        'call report
        param = objCrystalReportDocument.DataDefinition.ParameterFields
        ' Both dates are passed as text in MM/dd/yyyy form, for example "03/05/Y" for the 5th of
        ' March of year Y.
        defaultFromDate = Format(DateTimePicker1.Value, "MM/dd/yyyy")
        defaultToDate = Format(DateTimePicker2.Value, "MM/dd/yyyy")

        With param.Item("DateFrom") 'modify it to your parameter name int the report
            Dim param1 As ParameterValues = .CurrentValues
            objParameterDiscreteValue = New ParameterDiscreteValue
            objParameterDiscreteValue.Value = defaultFromDate
            ' The new value is added to the parameter's current values collection. The report sees
            ' the change only after that collection is written back with ApplyCurrentValues.
            param1.Add(objParameterDiscreteValue)
            .ApplyCurrentValues(param1)
        End With

        With param.Item("DateTo") 'modify it to your parameter name int the report
            Dim param1 As ParameterValues = .CurrentValues
            objParameterDiscreteValue = New ParameterDiscreteValue
            objParameterDiscreteValue.Value = defaultToDate
            param1.Add(objParameterDiscreteValue)
            .ApplyCurrentValues(param1)
        End With

        ' These are string comparisons, so "08" or " 8" do not match. Report "8" gets DateFormat,
        ' while "12" gets only the two dates.
        If reportnum = "8" Or reportnum = "9" Or reportnum = "10" Or reportnum = "11" _
            Or reportnum = "23" Or reportnum = "24" Or reportnum = "25" Or reportnum = "26" _
            Or reportnum = "27" Or reportnum = "28" Or reportnum = "29" Or reportnum = "30" _
            Or reportnum = "31" Or reportnum = "32" Or reportnum = "33" Or reportnum = "34" _
            Or reportnum = "35" Or reportnum = "36" Or reportnum = "37" Or reportnum = "38" _
            Or reportnum = "39" Or reportnum = "42" Or reportnum = "43" Or reportnum = "52" _
            Or reportnum = "53" Or reportnum = "54" Or reportnum = "55" Or reportnum = "56" _
            Or reportnum = "57" Or reportnum = "58" Or reportnum = "59" Or reportnum = "60" _
            Or reportnum = "61" Or reportnum = "62" Or reportnum = "63" Or reportnum = "72" _
            Or reportnum = "73" Or reportnum = "74" Or reportnum = "75" Or reportnum = "76" _
            Or reportnum = "77" Or reportnum = "78" Or reportnum = "79" Or reportnum = "80" _
            Or reportnum = "81" Or reportnum = "82" Or reportnum = "83" Or reportnum = "91" _
            Or reportnum = "92" Or reportnum = "93" Or reportnum = "94" Or reportnum = "95" _
            Or reportnum = "96" Or reportnum = "97" Or reportnum = "98" Or reportnum = "99" Then

            'date format for per day
            With param.Item("DateFormat") 'modify it to your parameter name int the report
                Dim param2 As ParameterValues = .CurrentValues
                objParameterDiscreteValue = New ParameterDiscreteValue
                ' Passes the first letter of TextBox1 in lower case, so "Week" gives "w". An empty
                ' TextBox1 gives an empty string.
                objParameterDiscreteValue.Value = Microsoft.VisualBasic.Left(TextBox1.Text, 1).ToLower()
                param2.Add(objParameterDiscreteValue)
                .ApplyCurrentValues(param2)
            End With
        End If


        ' Set the report source for the report viewer. 
        crystalReportViewer.ReportSource = objCrystalReportDocument

        ' Stays True even when the connectivity test failed, because only a table location error
        ' clears it.
        Return Not bErrorOccurred
    End Function

    ''' <summary>
    ''' Reads the server, user, password and database from the first four text boxes of the
    ''' Translation form. Empty boxes give empty logon fields.
    ''' </summary>
    Private Function GetConnectionInfo() As CrystalDecisions.Shared.ConnectionInfo

        ' Create a connection info object for the database and logon information.
        Dim crConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo()

        ' The following information is used to connect to the db.
        With crConnectionInfo
            .ServerName = translate.TextBox1.Text
            .UserID = translate.TextBox2.Text
            .Password = translate.TextBox3.Text
            .DatabaseName = translate.TextBox4.Text
        End With

        Return crConnectionInfo

    End Function

    ''' <summary>
    ''' Opens an OLE DB connection and asks the provider for column metadata restricted to the given
    ''' table name. The other restrictions are Nothing, so a match in any catalog or schema counts.
    ''' Any failure on Open or on the schema query propagates to the caller.
    ''' </summary>
    Function DoesTableExist(ByVal tblName As String, _
        ByVal cnnStr As String) As Boolean

        Dim cnn As System.Data.OleDb.OleDbConnection
        Dim dt As DataTable
        Dim DoesExist As Boolean

        '  create a new OLEDB Connection object
        cnn = New System.Data.OleDb.OleDbConnection(cnnStr)
        cnn.Open()

        '   retrieve table name, pass null for other, unwanted filter 
        '   elements
        dt = cnn.GetOleDbSchemaTable( _
                         OleDb.OleDbSchemaGuid.Columns, _
                                  New String() {Nothing, Nothing, tblName, Nothing})

        '   if no matching rows, then table does Not exist
        If dt.Rows.Count = 0 Then
            ' A table with no column rows, or a name that matches nothing, is reported as absent.
            DoesExist = False
        Else
            DoesExist = True
        End If

        dt.Dispose()
        cnn.Close()
        cnn.Dispose()

        DoesTableExist = DoesExist
    End Function

End Class
