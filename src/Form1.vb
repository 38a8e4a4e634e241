' Declares the state behind a Windows Forms window that shows Crystal Reports output: a report
' document, a viewer, export settings, date and report pickers, and several text boxes. It also
' declares Win32 calls for reading and writing locale settings and for posting window messages.
' Main starts the application's message loop on this form. The constructor builds the controls
' through InitializeComponent, and Dispose releases the component container before the base form.
Imports System.Xml.XPath
Imports System.Runtime.InteropServices

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GetSystemDefaultLCID supplies the locale id that the next two calls take as Locale, and the
    ''' A aliases select the ANSI entry points. GetLocaleInfo writes into lpLCData, so the string
    ''' must already be sized to hold cchData characters.
    ''' </summary>
    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Boolean
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    ''' <summary>
    ''' PostMessage queues the message and returns at once, without waiting for any window to handle
    ''' it.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Const ForReading As Integer = 1
    Private Const ForWriting As Integer = 2
    Private Const ForAppending As Integer = 3

    ' Used for non-US language Windows
    Private Const LOCALE_STIME As Short = 30
    ' time separator
    Private Const LOCALE_STIMEFORMAT As Short = 4099
    ' time format
    Private Const LOCALE_SSHORTDATE As Short = 31
    ' short date format string

    Private crReportDocument As CrystalDecisions.CrystalReports.Engine.
        ReportDocument

    ''' <summary>
    ''' Passing this as the hWnd of PostMessage posts the message to every top-level window rather
    ''' than to a single one.
    ''' </summary>
    Private Const HWND_BROADCAST As Integer = &HFFFF
    ''' <summary>
    ''' Created with the form, so each Form1 instance has its own Translation object.
    ''' </summary>
    Private translate As Translation = New Translation()

    ''' <summary>
    ''' WithEvents lets handlers bind to the viewer's events through Handles clauses, and that
    ''' binding follows the field when it is reassigned.
    ''' </summary>
    Private WithEvents crystalReportViewer As _
        CrystalDecisions.Windows.Forms.CrystalReportViewer

    Private crExportOptions As CrystalDecisions.Shared.ExportOptions
    Private crDiskFileDestinationOptions _
        As CrystalDecisions.Shared.DiskFileDestinationOptions

    ''' <summary>
    ''' Holds the designer's components; it stays Nothing when none are registered, which is why
    ''' Dispose checks it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SelectReport As System.Windows.Forms.ComboBox
    Friend WithEvents txtFromDate As System.Windows.Forms.TextBox
    Friend WithEvents txtToDate As System.Windows.Forms.TextBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SelectDB As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

    Public WithEvents _TextPN_6 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_17 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_18 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_29 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_30 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_7 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_32 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_33 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_13 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_5 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_31 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_25 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_20 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_22 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_2 As System.Windows.Forms.TextBox
    Public WithEvents _TextPN_27 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for COM-based features such as the clipboard
    ''' and common dialogs. Application.Run returns only when the form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' All control fields are Nothing until InitializeComponent runs, so no code may touch them
    ''' before this call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is False on the finalizer path, where other managed objects must not be touched,
    ''' so components is released only when it is True. The base call comes last so that the window
    ''' is still valid while the components are released.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
