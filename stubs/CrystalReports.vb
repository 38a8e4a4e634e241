' Stand-in for Crystal Reports (its report engine, its shared types and its Windows Forms viewer),
' a report renderer that can't be had here. It holds only the members that the program uses.
' A report file is a plain text definition of this stand-in's own, one "Key: value" a line:
'     Title: <the report's title>
'     Table: <table name> | <logon server>
'     Parameter: <parameter name>
' The viewer shows, and Export writes, a plain rendering of the report: its title, the export
' format, each parameter's current value, and each table's location and logon server.
Imports System.IO
Imports System.Text
Imports CrystalDecisions.Shared

Namespace Global.CrystalDecisions.Shared

    Public Enum ExportDestinationType
        NoDestination
        DiskFile
    End Enum

    Public Enum ExportFormatType
        NoFormat
        CrystalReport
        RichText
        WordForWindows
        Excel
        PortableDocFormat
        HTML32
        HTML40
    End Enum

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class HTMLFormatOptions
        Public Property HTMLBaseFolderName As String
        Public Property HTMLFileName As String
        Public Property HTMLEnableSeparatedPages As Boolean
        Public Property HTMLHasPageNavigator As Boolean
        Public Property FirstPageNumber As Integer
        Public Property LastPageNumber As Integer
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property UserID As String
        Public Property Password As String
        Public Property DatabaseName As String
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)
    End Class

End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private title As String
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ExportOptions As New ExportOptions

        ''' <summary>
        ''' Reads a report file; a missing file fails, as the engine's Load does.
        ''' </summary>
        Public Sub Load(ByVal filename As String)
            ' A missing file throws FileNotFoundException in this stub, where the engine's Load
            ' throws its own LoadSaveReportException.
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Load report failed.", filename)
            For Each line As String In File.ReadAllLines(filename)
                Dim pair() As String = line.Split(New Char() {":"c}, 2)
                If pair.Length < 2 Then Continue For
                Dim value As String = pair(1).Trim()
                Select Case pair(0).Trim()
                    Case "Title"
                        title = value
                    Case "Table"
                        Dim fields() As String = value.Split("|"c)
                        Dim table As New Table(fields(0).Trim())
                        If fields.Length > 1 Then table.LogOnInfo.ConnectionInfo.ServerName = fields(1).Trim()
                        Database.Tables.Add(table)
                    Case "Parameter"
                        DataDefinition.ParameterFields.Add(New ParameterFieldDefinition(value))
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Writes the rendering to the file that the export options name: DiskFileName, or for the
        ''' HTML formats HTMLFileName in the folder HTMLBaseFolderName, which is made.
        ''' </summary>
        Public Sub Export()
            Dim target As String
            If ExportOptions.ExportDestinationType <> ExportDestinationType.DiskFile Then
                Throw New InvalidOperationException("No export destination is set.")
            End If
            Select Case ExportOptions.ExportFormatType
                Case ExportFormatType.NoFormat
                    Throw New InvalidOperationException("No export format is set.")
                Case ExportFormatType.HTML32, ExportFormatType.HTML40
                    Dim html As HTMLFormatOptions = ExportOptions.FormatOptions
                    Directory.CreateDirectory(html.HTMLBaseFolderName)
                    target = Path.Combine(html.HTMLBaseFolderName, html.HTMLFileName)
                Case Else
                    target = CType(ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName
            End Select
            File.WriteAllText(target, Render("Format: " & ExportOptions.ExportFormatType.ToString()))
        End Sub

        Friend Function Render(ByVal ParamArray heading() As String) As String
            Dim text As New StringBuilder()
            text.AppendLine(title)
            For Each line As String In heading
                text.AppendLine(line)
            Next
            For Each field As ParameterFieldDefinition In DataDefinition.ParameterFields
                Dim values As New List(Of String)
                For Each value As ParameterDiscreteValue In field.CurrentValues
                    values.Add(CStr(value.Value))
                Next
                text.AppendLine(field.Name & ": " & String.Join(", ", values.ToArray()))
            Next
            For Each table As Table In Database.Tables
                text.AppendLine("Table " & table.Name & ": " & table.Location & " on " & table.LogOnInfo.ConnectionInfo.ServerName)
            Next
            Return text.ToString()
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Table
        Private applied As Boolean
        Public ReadOnly Property Name As String
        Public Property Location As String
        Public ReadOnly Property LogOnInfo As New TableLogOnInfo

        Friend Sub New(ByVal name As String)
            Me.Name = name
            Location = name
        End Sub

        Public Sub ApplyLogOnInfo(ByVal info As TableLogOnInfo)
            _LogOnInfo = info
            applied = True
        End Sub

        ''' <summary>
        ''' True once a logon that names a server and a database has been applied.
        ''' </summary>
        Public Function TestConnectivity() As Boolean
            With LogOnInfo.ConnectionInfo
                ' Only the stored fields decide the result. Unlike the engine's TestConnectivity,
                ' which tries to reach the database, this stub opens no connection, so an
                ' unreachable server or a wrong password still gives True once ApplyLogOnInfo has
                ' run with a server and a database named.
                Return applied AndAlso Not String.IsNullOrEmpty(.ServerName) AndAlso Not String.IsNullOrEmpty(.DatabaseName)
            End With
        End Function
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinitions
        Inherits List(Of ParameterFieldDefinition)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ParameterFieldDefinition
            Get
                Dim field As ParameterFieldDefinition = Find(Function(f) f.Name = name)
                If field Is Nothing Then Throw New ArgumentException("Invalid parameter field name: " & name)
                Return field
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Private values As New ParameterValues
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' A copy: what is added to it counts once it is handed to ApplyCurrentValues.
        ''' </summary>
        Public ReadOnly Property CurrentValues As ParameterValues
            Get
                Dim copy As New ParameterValues
                copy.AddRange(values)
                Return copy
            End Get
        End Property

        Public Sub ApplyCurrentValues(ByVal newValues As ParameterValues)
            values = newValues
        End Sub
    End Class

End Namespace

Namespace Global.CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Shows the report that ReportSource names (a report file's path or a ReportDocument) as its
    ''' plain rendering.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.ScrollableControl

        Private source As Object
        ''' <summary>
        ''' ActiveViewIndex and the Display and Show properties below are only stored in this stub
        ''' and change nothing on screen. In the real viewer they show or hide its toolbar, group
        ''' tree and buttons.
        ''' </summary>
        Public Property ActiveViewIndex As Integer
        Public Property DisplayBackgroundEdge As Boolean
        Public Property DisplayGroupTree As Boolean
        Public Property DisplayToolbar As Boolean
        Public Property EnableDrillDown As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ShowExportButton As Boolean
        Public Property ShowGotoPageButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowPageNavigateButtons As Boolean
        Public Property ShowPrintButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ShowTextSearchButton As Boolean
        Public Property ShowZoomButton As Boolean

        Public Sub New()
            BackColor = SystemColors.Window
        End Sub

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Dim report As CrystalReports.Engine.ReportDocument = TryCast(value, CrystalReports.Engine.ReportDocument)
                If TypeOf value Is String Then
                    report = New CrystalReports.Engine.ReportDocument
                    report.Load(CStr(value))
                End If
                Text = If(report Is Nothing, "", report.Render())
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawString(Text, Font, SystemBrushes.WindowText, New RectangleF(8, 8, Width - 16, Height - 16))
        End Sub
    End Class

End Namespace
