' Lets the user enter SQL Server connection details and test them through a Crystal Reports table,
' and turns those inputs off when AccessSel is chosen. btnConnect loads a report file, builds a
' ConnectionInfo from TextBox1 to TextBox4 via GetConnectionInfo, applies it to the PrintJobs
' table and writes the result to TextBox6.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System
Imports System.Data.SqlTypes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class Translation
	Inherits System.Windows.Forms.Form
	Private Sub Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel.Click
		
		
		Me.Close()
		
	End Sub
	Private Sub btnConnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnConnect.Click
        '* FUNCTION: TEST DB CONNECTION
        Dim report As New ReportDocument
        Dim crdb As Database
        Dim crtable As Table
        Dim crtabLoginfo As TableLogOnInfo
        Dim crtables As Tables
        Dim crConnectionInfo As ConnectionInfo
		Dim myResult As Boolean
		Me.Cursor = Cursors.WaitCursor
		
		TextBox6.Text = "Please wait..."
		
		' The path is plain concatenation, so App_Path must already end with a path separator.
		report.Load(App_Path & "Report\s8.rpt")
		
		crConnectionInfo = GetConnectionInfo()
		
		crdb = report.Database
		crtables = crdb.Tables
		' Only the PrintJobs table is tested; if the report has no such table, TextBox6 keeps
		' showing "Please wait...".
		For	Each crtable In crtables
			If crtable.Name = "PrintJobs" Then
				crtabLoginfo = crtable.LogOnInfo
				crtabLoginfo.ConnectionInfo = crConnectionInfo
				crtable.ApplyLogOnInfo(crtabLoginfo)
				Try 
					myResult = crtable.TestConnectivity
					If myResult = True Then
						TextBox6.Text = "Connection OK"
					Else
						TextBox6.Text = "Connection Failed"
					End If
				Catch ex As Exception
					' ex.ToString includes the stack trace, not just the message.
					TextBox6.Text = "Connection Failed: " & ex.ToString
				End Try
				' Exit Sub skips the reset at the end of the method, so the cursor is restored
				' here.
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Exit Sub
			End If
		Next 
		Me.Cursor = Cursors.Default

	End Sub
	
	''' <summary>
	''' A fresh object is built on each call, with the text box values used as typed and not
	''' validated.
	''' </summary>
	Private Function GetConnectionInfo() As ConnectionInfo

        Dim oConnection As New ConnectionInfo

        oConnection.ServerName = TextBox1.Text
        oConnection.UserID = TextBox2.Text
        oConnection.Password = TextBox3.Text
        oConnection.DatabaseName = TextBox4.Text


        Return oConnection

    End Function
    Private Sub SqlSel_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SqlSel.CheckedChanged
        ' Unchecking does nothing here; the inputs change only in the handler of the option that
        ' becomes checked.
        If SqlSel.Checked Then
            btnConnect.Enabled = True
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
        End If
    End Sub
    Private Sub AccessSel_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AccessSel.CheckedChanged
        If AccessSel.Checked Then
            btnConnect.Enabled = False
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False

        End If
    End Sub

End Class
