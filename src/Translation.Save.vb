' Saves the form's settings and report captions when the Save button is clicked, writing text
' files under the application's Config folder and replacing the contents of the Report table in a
' Jet database. Save_Click first records the connection settings, empties the treport and language
' files, and then checks whether any of the 32 translation boxes holds text. If none does, it
' stores the 32 label captions in Report and stops. Otherwise it writes a per-language file for a
' non-English group, rebuilds treport and language, and stores either the translations or the
' captions in Report. Controls _LabelPS_n and _TextPN_n pair by their suffix n from 2 to 33, and
' that order fixes the fields in every file and the columns in each INSERT.
Partial Public Class Translation
    Inherits System.Windows.Forms.Form

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Dim Conn As New ADODB.Connection
        Dim Com As New ADODB.Command
        Dim Rs As New ADODB.Recordset
        Dim lCtr As Integer
        Dim d1 As String
        Dim ConnS As String
        Dim SQLS As String
        Dim rp As String

        ' A failing step stops the routine at SaveFailed, which shows the error and closes the form.
        On Error GoTo SaveFailed

        ' The wait cursor is set back to the default on each way out: both successful exits and
        ' the SaveFailed handler.
        Me.Cursor = Cursors.WaitCursor

        ' sqlsetting is rewritten in full on every save as one line: a flag followed by the five
        ' trimmed text box values. For example, with AccessSel checked the line starts with "1|"
        ' and has six pipe-separated fields.
        FileOpen(2, App_Path() & "Config\sqlsetting", OpenMode.Output)
        rp = ""
        If AccessSel.Checked = True Then
            rp = "1"
        Else
            rp = "0"
        End If
        PrintLine(2, rp & "|" & Trim(TextBox1.Text) & "|" & Trim(TextBox2.Text) & "|" & Trim(TextBox3.Text) & "|" & Trim(TextBox4.Text) & "|" & Trim(TextBox5.Text))
        FileClose(2)

        ' Opening treport and language for Output empties both files. When every translation box
        ' is blank, the method exits before writing either file again, so they stay empty.
        FileOpen(1, App_Path() & "Config\treport", OpenMode.Output)
        ' File number 1 must be closed here because the same number is reopened later, and a VB
        ' file number cannot be opened twice at once.
        FileClose(1)
        FileOpen(3, App_Path() & "Config\language", OpenMode.Output)
        FileClose(3)
        ' The Then part is empty on purpose. Only the Else branch does work, and it runs when all
        ' 32 translation boxes are blank after trimming.
        If Trim(_TextPN_2.Text) <> "" Or Trim(_TextPN_3.Text) <> "" Or Trim(_TextPN_4.Text) <> "" Or Trim(_TextPN_5.Text) <> "" Or _
            Trim(_TextPN_6.Text) <> "" Or Trim(_TextPN_7.Text) <> "" Or Trim(_TextPN_8.Text) <> "" _
            Or Trim(_TextPN_9.Text) <> "" Or Trim(_TextPN_10.Text) <> "" Or Trim(_TextPN_11.Text) <> "" Or Trim(_TextPN_12.Text) <> "" Or Trim(_TextPN_13.Text) <> "" Or Trim(_TextPN_14.Text) <> "" Or _
            Trim(_TextPN_15.Text) <> "" Or Trim(_TextPN_16.Text) <> "" Or Trim(_TextPN_17.Text) <> "" Or Trim(_TextPN_18.Text) <> "" Or _
            Trim(_TextPN_19.Text) <> "" Or Trim(_TextPN_20.Text) <> "" Or Trim(_TextPN_21.Text) <> "" Or Trim(_TextPN_22.Text) <> "" Or _
            Trim(_TextPN_23.Text) <> "" Or Trim(_TextPN_24.Text) <> "" Or Trim(_TextPN_25.Text) <> "" Or Trim(_TextPN_26.Text) <> "" Or Trim(_TextPN_27.Text) <> "" Or Trim(_TextPN_28.Text) <> "" Or Trim(_TextPN_29.Text) <> "" Or Trim(_TextPN_30.Text) <> "" Or Trim(_TextPN_31.Text) <> "" Or _
            Trim(_TextPN_32.Text) <> "" Or Trim(_TextPN_33.Text) <> "" _
            Then
        Else
            ' Both database branches build the same Jet connection string. A change to the
            ' provider or file location has to be made at both places.
            ConnS = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
            ConnS = ConnS & "C:\Temp\report.mdb"
            Conn.ConnectionString = ConnS
            Conn.Open()
            ' The DELETE and the single INSERT commit together, so after a successful save Report
            ' holds exactly one row.
            Conn.BeginTrans()

            ' The DELETE * form is Jet SQL syntax. It clears every row before the new captions are
            ' inserted.
            SQLS = "DELETE * FROM Report"
            With Com
                .CommandText = SQLS
                .ActiveConnection = Conn
                .Execute()
            End With

            ' The 32 columns take _LabelPS_2 through _LabelPS_33 in order. The column list and the
            ' value list must stay in the same sequence.
            SQLS = "INSERT INTO Report (PrintedDate, LastModified, ReportDescription, Total, Computerr, Documentr, Printerr, Plotter, SquareFeet, Client, Userr, Submitted, Dater, Pagesr, Duplexr, Colorr, Savings, Costr, Groupr, PaperWidthr, PaperLengthr, PaperSizer, SumofTotalPages, SumofTotalSquareFeet, byr, Graph, PrintedJobsCostTopFive, PrintedJobsCostSummary, PrintedJobsCostDetail, DeletedJobsSavingsSummary, DeletedJobsSavingsDetail, Customized) Values ('" & Trim(_LabelPS_2.Text) & "', '" & Trim(_LabelPS_3.Text) & "', '" & Trim(_LabelPS_4.Text) & "', '" & Trim(_LabelPS_5.Text) & "', '" & Trim(_LabelPS_6.Text) & "', '" & Trim(_LabelPS_7.Text) _
                  & "', '" & Trim(_LabelPS_8.Text) & "', '" & Trim(_LabelPS_9.Text) & "', '" & Trim(_LabelPS_10.Text) & "', '" & Trim(_LabelPS_11.Text) & "', '" & Trim(_LabelPS_12.Text) & "', '" & Trim(_LabelPS_13.Text) & "', '" & Trim(_LabelPS_14.Text) & "', '" & Trim(_LabelPS_15.Text) & "', '" & Trim(_LabelPS_16.Text) _
                  & "', '" & Trim(_LabelPS_17.Text) & "', '" & Trim(_LabelPS_18.Text) & "', '" & Trim(_LabelPS_19.Text) & "', '" & Trim(_LabelPS_20.Text) & "', '" & Trim(_LabelPS_21.Text) & "', '" & Trim(_LabelPS_22.Text) & "', '" & Trim(_LabelPS_23.Text) & "', '" & Trim(_LabelPS_24.Text) & "', '" & Trim(_LabelPS_25.Text) _
                  & "', '" & Trim(_LabelPS_26.Text) & "', '" & Trim(_LabelPS_27.Text) & "', '" & Trim(_LabelPS_28.Text) & "', '" & Trim(_LabelPS_29.Text) & "', '" & Trim(_LabelPS_30.Text) & "', '" & Trim(_LabelPS_31.Text) & "', '" & Trim(_LabelPS_32.Text) & "', '" & Trim(_LabelPS_33.Text) & "')"

            With Com
                .CommandText = SQLS
                .ActiveConnection = Conn
                .Execute()
            End With
            ' The Command is released before the connection is closed. The form then closes, and
            ' Exit Sub keeps control out of the file-writing steps below and out of the SaveFailed
            ' handler.
            Conn.CommitTrans()
            Com = Nothing
            Conn.Close()
            Conn.ConnectionString = Nothing
            Conn = Nothing
            Me.Cursor = Cursors.Default
            Me.Close()
            Exit Sub
        End If

        ' A per-language file is written only for a named group other than English. For example, a
        ' group of French writes Config\French, while English or an empty selection writes no such
        ' file.
        If GroupList.Text <> "" And GroupList.Text <> "English" Then
            d1 = ""
            ' The file name comes straight from GroupList.Text, so each non-English group keeps
            ' its own file of translations.
            FileOpen(1, App_Path() & "Config\" & GroupList.Text, OpenMode.Output)
            ' d1 is always empty here, so the line begins with the first translation. It holds 32
            ' fields, from _TextPN_2 to _TextPN_33, separated by 31 pipes. The file is written
            ' before the apostrophe doubling below, so it keeps the text as typed.
            PrintLine(1, d1 & Trim(_TextPN_2.Text) & "|" & Trim(_TextPN_3.Text) & "|" & Trim(_TextPN_4.Text) & "|" & Trim(_TextPN_5.Text) & "|" & Trim(_TextPN_6.Text) & "|" & Trim(_TextPN_7.Text) & "|" & Trim(_TextPN_8.Text) & "|" & Trim(_TextPN_9.Text) & "|" & Trim(_TextPN_10.Text) & "|" & Trim(_TextPN_11.Text) & "|" & Trim(_TextPN_12.Text) & "|" & _
            Trim(_TextPN_13.Text) & "|" & Trim(_TextPN_14.Text) & "|" & Trim(_TextPN_15.Text) & "|" & Trim(_TextPN_16.Text) & "|" & Trim(_TextPN_17.Text) & "|" & Trim(_TextPN_18.Text) & "|" & Trim(_TextPN_19.Text) & "|" & Trim(_TextPN_20.Text) & "|" & Trim(_TextPN_21.Text) & "|" & Trim(_TextPN_22.Text) & "|" & Trim(_TextPN_23.Text) & "|" & Trim(_TextPN_24.Text) & "|" & Trim(_TextPN_25.Text) & "|" & Trim(_TextPN_26.Text) & "|" & Trim(_TextPN_27.Text) & "|" & Trim(_TextPN_28.Text) & "|" & Trim(_TextPN_29.Text) & "|" & Trim(_TextPN_30.Text) & "|" & Trim(_TextPN_31.Text) & "|" & Trim(_TextPN_32.Text) & "|" & Trim(_TextPN_33.Text))
            ' Closing number 1 frees it to be reopened for treport just below.
            FileClose(1)
        End If

        ' Each line is index|caption|translation, with index running from 2 to 33 to match the
        ' control suffix. For example, 5|<_LabelPS_5 text>|<_TextPN_5 text>. The file was emptied
        ' above, so Append here rebuilds it from scratch.
        FileOpen(1, App_Path() & "Config\treport", OpenMode.Append)
        PrintLine(1, 2 & "|" & Trim(_LabelPS_2.Text) & "|" & Trim(_TextPN_2.Text))
        PrintLine(1, 3 & "|" & Trim(_LabelPS_3.Text) & "|" & Trim(_TextPN_3.Text))
        PrintLine(1, 4 & "|" & Trim(_LabelPS_4.Text) & "|" & Trim(_TextPN_4.Text))
        PrintLine(1, 5 & "|" & Trim(_LabelPS_5.Text) & "|" & Trim(_TextPN_5.Text))
        PrintLine(1, 6 & "|" & Trim(_LabelPS_6.Text) & "|" & Trim(_TextPN_6.Text))
        PrintLine(1, 7 & "|" & Trim(_LabelPS_7.Text) & "|" & Trim(_TextPN_7.Text))
        PrintLine(1, 8 & "|" & Trim(_LabelPS_8.Text) & "|" & Trim(_TextPN_8.Text))
        PrintLine(1, 9 & "|" & Trim(_LabelPS_9.Text) & "|" & Trim(_TextPN_9.Text))
        PrintLine(1, 10 & "|" & Trim(_LabelPS_10.Text) & "|" & Trim(_TextPN_10.Text))
        PrintLine(1, 11 & "|" & Trim(_LabelPS_11.Text) & "|" & Trim(_TextPN_11.Text))
        PrintLine(1, 12 & "|" & Trim(_LabelPS_12.Text) & "|" & Trim(_TextPN_12.Text))
        PrintLine(1, 13 & "|" & Trim(_LabelPS_13.Text) & "|" & Trim(_TextPN_13.Text))
        PrintLine(1, 14 & "|" & Trim(_LabelPS_14.Text) & "|" & Trim(_TextPN_14.Text))
        PrintLine(1, 15 & "|" & Trim(_LabelPS_15.Text) & "|" & Trim(_TextPN_15.Text))
        PrintLine(1, 16 & "|" & Trim(_LabelPS_16.Text) & "|" & Trim(_TextPN_16.Text))
        PrintLine(1, 17 & "|" & Trim(_LabelPS_17.Text) & "|" & Trim(_TextPN_17.Text))
        PrintLine(1, 18 & "|" & Trim(_LabelPS_18.Text) & "|" & Trim(_TextPN_18.Text))
        PrintLine(1, 19 & "|" & Trim(_LabelPS_19.Text) & "|" & Trim(_TextPN_19.Text))
        PrintLine(1, 20 & "|" & Trim(_LabelPS_20.Text) & "|" & Trim(_TextPN_20.Text))
        PrintLine(1, 21 & "|" & Trim(_LabelPS_21.Text) & "|" & Trim(_TextPN_21.Text))
        PrintLine(1, 22 & "|" & Trim(_LabelPS_22.Text) & "|" & Trim(_TextPN_22.Text))
        PrintLine(1, 23 & "|" & Trim(_LabelPS_23.Text) & "|" & Trim(_TextPN_23.Text))
        PrintLine(1, 24 & "|" & Trim(_LabelPS_24.Text) & "|" & Trim(_TextPN_24.Text))
        PrintLine(1, 25 & "|" & Trim(_LabelPS_25.Text) & "|" & Trim(_TextPN_25.Text))
        PrintLine(1, 26 & "|" & Trim(_LabelPS_26.Text) & "|" & Trim(_TextPN_26.Text))
        PrintLine(1, 27 & "|" & Trim(_LabelPS_27.Text) & "|" & Trim(_TextPN_27.Text))
        PrintLine(1, 28 & "|" & Trim(_LabelPS_28.Text) & "|" & Trim(_TextPN_28.Text))
        PrintLine(1, 29 & "|" & Trim(_LabelPS_29.Text) & "|" & Trim(_TextPN_29.Text))
        PrintLine(1, 30 & "|" & Trim(_LabelPS_30.Text) & "|" & Trim(_TextPN_30.Text))
        PrintLine(1, 31 & "|" & Trim(_LabelPS_31.Text) & "|" & Trim(_TextPN_31.Text))
        PrintLine(1, 32 & "|" & Trim(_LabelPS_32.Text) & "|" & Trim(_TextPN_32.Text))
        PrintLine(1, 33 & "|" & Trim(_LabelPS_33.Text) & "|" & Trim(_TextPN_33.Text))

        ' Doubling each apostrophe keeps a translation inside its quoted SQL literal. For example,
        ' it's becomes it''s, which the INSERT stores as it's. The change is made to the text
        ' boxes themselves, after treport has been written, so treport keeps the single
        ' apostrophes.
        If InStr(Trim(_TextPN_2.Text), "'") <> 0 Then _TextPN_2.Text = Replace(Trim(_TextPN_2.Text), "'", "''")
        If InStr(Trim(_TextPN_3.Text), "'") <> 0 Then _TextPN_3.Text = Replace(Trim(_TextPN_3.Text), "'", "''")
        If InStr(Trim(_TextPN_4.Text), "'") <> 0 Then _TextPN_4.Text = Replace(Trim(_TextPN_4.Text), "'", "''")
        If InStr(Trim(_TextPN_5.Text), "'") <> 0 Then _TextPN_5.Text = Replace(Trim(_TextPN_5.Text), "'", "''")
        If InStr(Trim(_TextPN_6.Text), "'") <> 0 Then _TextPN_6.Text = Replace(Trim(_TextPN_6.Text), "'", "''")
        If InStr(Trim(_TextPN_7.Text), "'") <> 0 Then _TextPN_7.Text = Replace(Trim(_TextPN_7.Text), "'", "''")
        If InStr(Trim(_TextPN_8.Text), "'") <> 0 Then _TextPN_8.Text = Replace(Trim(_TextPN_8.Text), "'", "''")
        If InStr(Trim(_TextPN_9.Text), "'") <> 0 Then _TextPN_9.Text = Replace(Trim(_TextPN_9.Text), "'", "''")
        If InStr(Trim(_TextPN_10.Text), "'") <> 0 Then _TextPN_10.Text = Replace(Trim(_TextPN_10.Text), "'", "''")
        If InStr(Trim(_TextPN_11.Text), "'") <> 0 Then _TextPN_11.Text = Replace(Trim(_TextPN_11.Text), "'", "''")
        If InStr(Trim(_TextPN_12.Text), "'") <> 0 Then _TextPN_12.Text = Replace(Trim(_TextPN_12.Text), "'", "''")
        If InStr(Trim(_TextPN_13.Text), "'") <> 0 Then _TextPN_13.Text = Replace(Trim(_TextPN_13.Text), "'", "''")
        If InStr(Trim(_TextPN_14.Text), "'") <> 0 Then _TextPN_14.Text = Replace(Trim(_TextPN_14.Text), "'", "''")
        If InStr(Trim(_TextPN_15.Text), "'") <> 0 Then _TextPN_15.Text = Replace(Trim(_TextPN_15.Text), "'", "''")
        If InStr(Trim(_TextPN_16.Text), "'") <> 0 Then _TextPN_16.Text = Replace(Trim(_TextPN_16.Text), "'", "''")
        If InStr(Trim(_TextPN_17.Text), "'") <> 0 Then _TextPN_17.Text = Replace(Trim(_TextPN_17.Text), "'", "''")
        If InStr(Trim(_TextPN_18.Text), "'") <> 0 Then _TextPN_18.Text = Replace(Trim(_TextPN_18.Text), "'", "''")
        If InStr(Trim(_TextPN_19.Text), "'") <> 0 Then _TextPN_19.Text = Replace(Trim(_TextPN_19.Text), "'", "''")
        If InStr(Trim(_TextPN_20.Text), "'") <> 0 Then _TextPN_20.Text = Replace(Trim(_TextPN_20.Text), "'", "''")
        If InStr(Trim(_TextPN_21.Text), "'") <> 0 Then _TextPN_21.Text = Replace(Trim(_TextPN_21.Text), "'", "''")
        If InStr(Trim(_TextPN_22.Text), "'") <> 0 Then _TextPN_22.Text = Replace(Trim(_TextPN_22.Text), "'", "''")
        If InStr(Trim(_TextPN_23.Text), "'") <> 0 Then _TextPN_23.Text = Replace(Trim(_TextPN_23.Text), "'", "''")
        If InStr(Trim(_TextPN_24.Text), "'") <> 0 Then _TextPN_24.Text = Replace(Trim(_TextPN_24.Text), "'", "''")
        If InStr(Trim(_TextPN_25.Text), "'") <> 0 Then _TextPN_25.Text = Replace(Trim(_TextPN_25.Text), "'", "''")
        If InStr(Trim(_TextPN_26.Text), "'") <> 0 Then _TextPN_26.Text = Replace(Trim(_TextPN_26.Text), "'", "''")
        If InStr(Trim(_TextPN_27.Text), "'") <> 0 Then _TextPN_27.Text = Replace(Trim(_TextPN_27.Text), "'", "''")
        If InStr(Trim(_TextPN_28.Text), "'") <> 0 Then _TextPN_28.Text = Replace(Trim(_TextPN_28.Text), "'", "''")
        If InStr(Trim(_TextPN_29.Text), "'") <> 0 Then _TextPN_29.Text = Replace(Trim(_TextPN_29.Text), "'", "''")
        If InStr(Trim(_TextPN_30.Text), "'") <> 0 Then _TextPN_30.Text = Replace(Trim(_TextPN_30.Text), "'", "''")
        If InStr(Trim(_TextPN_31.Text), "'") <> 0 Then _TextPN_31.Text = Replace(Trim(_TextPN_31.Text), "'", "''")
        If InStr(Trim(_TextPN_32.Text), "'") <> 0 Then _TextPN_32.Text = Replace(Trim(_TextPN_32.Text), "'", "''")
        If InStr(Trim(_TextPN_33.Text), "'") <> 0 Then _TextPN_33.Text = Replace(Trim(_TextPN_33.Text), "'", "''")

        ' This closes treport, which was opened for Append above. The apostrophe edits in between
        ' do not write to it.
        FileClose(1)

        ' language holds one line: the selected group followed by a pipe. For example, it is
        ' English| for English, or just | when nothing is selected.
        FileOpen(3, App_Path() & "Config\language", OpenMode.Output)
        PrintLine(3, GroupList.Text & "|")
        FileClose(3)

        ' The same database file is opened again for the path where at least one translation was
        ' entered.
        ConnS = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
        ConnS = ConnS & "C:\Temp\report.mdb"
        Conn.ConnectionString = ConnS
        Conn.Open()
        ' The transaction spans the DELETE and whichever INSERT is chosen below. The SaveFailed
        ' handler rolls it back if either fails.
        Conn.BeginTrans()

        SQLS = "DELETE * FROM Report"
        With Com
            .CommandText = SQLS
            .ActiveConnection = Conn
            .Execute()
        End With

        ' The test matches the one at the per-language file. A non-English group stores the
        ' translations, which were already apostrophe-doubled, and any other selection stores the
        ' label captions. Both INSERTs use the same 32 columns in the same order.
        If GroupList.Text <> "" And GroupList.Text <> "English" Then
            ' Values come from _TextPN_2 to _TextPN_33 in column order, so the nth value fills the
            ' nth column listed.
            SQLS = "INSERT INTO Report (PrintedDate, LastModified, ReportDescription, Total, Computerr, Documentr, Printerr, Plotter, SquareFeet, Client, Userr, Submitted, Dater, Pagesr, Duplexr, Colorr, Savings, Costr, Groupr, PaperWidthr, PaperLengthr, PaperSizer, SumofTotalPages, SumofTotalSquareFeet, byr, Graph, PrintedJobsCostTopFive, PrintedJobsCostSummary, PrintedJobsCostDetail, DeletedJobsSavingsSummary, DeletedJobsSavingsDetail, Customized) Values ('" & Trim(_TextPN_2.Text) & "', '" & Trim(_TextPN_3.Text) & "', '" & Trim(_TextPN_4.Text) & "', '" & Trim(_TextPN_5.Text) & "', '" & Trim(_TextPN_6.Text) & "', '" & Trim(_TextPN_7.Text) _
                      & "', '" & Trim(_TextPN_8.Text) & "', '" & Trim(_TextPN_9.Text) & "', '" & Trim(_TextPN_10.Text) & "', '" & Trim(_TextPN_11.Text) & "', '" & Trim(_TextPN_12.Text) & "', '" & Trim(_TextPN_13.Text) & "', '" & Trim(_TextPN_14.Text) & "', '" & Trim(_TextPN_15.Text) & "', '" & Trim(_TextPN_16.Text) _
                      & "', '" & Trim(_TextPN_17.Text) & "', '" & Trim(_TextPN_18.Text) & "', '" & Trim(_TextPN_19.Text) & "', '" & Trim(_TextPN_20.Text) & "', '" & Trim(_TextPN_21.Text) & "', '" & Trim(_TextPN_22.Text) & "', '" & Trim(_TextPN_23.Text) & "', '" & Trim(_TextPN_24.Text) & "', '" & Trim(_TextPN_25.Text) _
                      & "', '" & Trim(_TextPN_26.Text) & "', '" & Trim(_TextPN_27.Text) & "', '" & Trim(_TextPN_28.Text) & "', '" & Trim(_TextPN_29.Text) & "', '" & Trim(_TextPN_30.Text) & "', '" & Trim(_TextPN_31.Text) & "', '" & Trim(_TextPN_32.Text) & "', '" & Trim(_TextPN_33.Text) & "')"
        Else
            'english
            SQLS = "INSERT INTO Report (PrintedDate, LastModified, ReportDescription, Total, Computerr, Documentr, Printerr, Plotter, SquareFeet, Client, Userr, Submitted, Dater, Pagesr, Duplexr, Colorr, Savings, Costr, Groupr, PaperWidthr, PaperLengthr, PaperSizer, SumofTotalPages, SumofTotalSquareFeet, byr, Graph, PrintedJobsCostTopFive, PrintedJobsCostSummary, PrintedJobsCostDetail, DeletedJobsSavingsSummary, DeletedJobsSavingsDetail, Customized) Values ('" & Trim(_LabelPS_2.Text) & "', '" & Trim(_LabelPS_3.Text) & "', '" & Trim(_LabelPS_4.Text) & "', '" & Trim(_LabelPS_5.Text) & "', '" & Trim(_LabelPS_6.Text) & "', '" & Trim(_LabelPS_7.Text) _
                      & "', '" & Trim(_LabelPS_8.Text) & "', '" & Trim(_LabelPS_9.Text) & "', '" & Trim(_LabelPS_10.Text) & "', '" & Trim(_LabelPS_11.Text) & "', '" & Trim(_LabelPS_12.Text) & "', '" & Trim(_LabelPS_13.Text) & "', '" & Trim(_LabelPS_14.Text) & "', '" & Trim(_LabelPS_15.Text) & "', '" & Trim(_LabelPS_16.Text) _
                      & "', '" & Trim(_LabelPS_17.Text) & "', '" & Trim(_LabelPS_18.Text) & "', '" & Trim(_LabelPS_19.Text) & "', '" & Trim(_LabelPS_20.Text) & "', '" & Trim(_LabelPS_21.Text) & "', '" & Trim(_LabelPS_22.Text) & "', '" & Trim(_LabelPS_23.Text) & "', '" & Trim(_LabelPS_24.Text) & "', '" & Trim(_LabelPS_25.Text) _
                      & "', '" & Trim(_LabelPS_26.Text) & "', '" & Trim(_LabelPS_27.Text) & "', '" & Trim(_LabelPS_28.Text) & "', '" & Trim(_LabelPS_29.Text) & "', '" & Trim(_LabelPS_30.Text) & "', '" & Trim(_LabelPS_31.Text) & "', '" & Trim(_LabelPS_32.Text) & "', '" & Trim(_LabelPS_33.Text) & "')"
        End If

        ' Com is reused with new command text. ActiveConnection is set again so the command runs
        ' inside the open transaction.
        With Com
            .CommandText = SQLS
            .ActiveConnection = Conn
            .Execute()
        End With
        Conn.CommitTrans()
        Com = Nothing
        Conn.Close()
        Conn.ConnectionString = Nothing
        Conn = Nothing
        Me.Cursor = Cursors.Default
        Me.Close()
        ' Exit Sub keeps the successful path from running into SaveFailed, which would show a
        ' message and try a rollback.
        Exit Sub
SaveFailed:
        ' The DELETE and the INSERT are one transaction, so a failed save keeps the Report row.
        If Conn.State = 1 Then Conn.RollbackTrans() : Conn.Close()
        ' Files already written under Config are not undone by the database rollback, so they can
        ' hold the new values while Report keeps the old row.
        Me.Cursor = Cursors.Default
        ' Err.Description carries the message from whichever step failed, whether a file or a
        ' database call.
        MsgBox(Err.Description)
        ' The form closes on failure as well, so the entered values are not left on screen for
        ' another try.
        Me.Close()
    End Sub

End Class
