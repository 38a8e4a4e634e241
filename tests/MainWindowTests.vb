''' <summary>
''' Checks Form1's main window through the same ProgramTest harness: its starting state, the
''' Settings dialog reached through LinkLabel2, and the Select Database button. Dialogs are answered
''' through Answer and OpenSettings, and each callback has to close its dialog so that the click it
''' interrupted can return.
''' </summary>
Public Class MainWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartsWithTheExportFormatsAndThisYearsRange()
        Dim form As Form1 = Start()

        Assert.Equal({"Rich Text (RTF)", "Portable Document (PDF)", "MS Word (DOC)", "MS Excel (XLS)", "Crystal Report (RPT)", "HTML 3.2 (HTML)", "HTML 4.0 (HTML)"},
                     form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal("Rich Text (RTF)", form.ComboBox1.Text)
        ' The default range runs from 1 January of the current year to today.
        Assert.Equal(New Date(Today.Year, 1, 1), form.DateTimePicker1.Value)
        Assert.Equal(Today, form.DateTimePicker2.Value)
        For Each control As Control In New Control() {form.DateTimePicker1, form.DateTimePicker2, form.TextBox1, form.SelectDB, form.cmdUpdate,
                                                       form.SelectReport, form.ComboBox1, form.Button1, form.LinkLabel1, form.LinkLabel2,
                                                       form.Label1, form.Label2, form.Label3, form.Label4, form.Label5, form.Label6}
            ' The control's name is the failure message, so a failing run tells which control is
            ' hidden, disabled or zero wide.
            Assert.True(control.Visible AndAlso control.Enabled AndAlso control.Width > 0, control.Name)
        Next
        ' OpenSettings clicks through Links(0), so each link needs a non-empty link area.
        Assert.True(form.LinkLabel1.Links(0).Length > 0 AndAlso form.LinkLabel2.Links(0).Length > 0)
    End Sub

    <Fact>
    Public Sub SettingsLinkOpensTheDialogWhereTheModeSetsTheConnectionFields()
        Dim form As Form1 = Start()
        Dim sqlFields, accessFields As Boolean

        OpenSettings(form, Sub(settings)
                               settings.SqlSel.PerformClick()
                               sqlFields = settings.TextBox1.Enabled AndAlso settings.TextBox4.Enabled AndAlso settings.btnConnect.Enabled
                               settings.AccessSel.PerformClick()
                               ' OrElse makes accessFields true if any one of the three is still
                               ' enabled after Access mode is chosen.
                               accessFields = settings.TextBox1.Enabled OrElse settings.TextBox4.Enabled OrElse settings.btnConnect.Enabled
                               ' Cancel closes the dialog so that Answer's pending click can
                               ' return.
                               settings.Cancel.PerformClick()
                           End Sub)

        Assert.True(sqlFields)
        Assert.False(accessFields)
    End Sub

    <Fact>
    Public Sub SelectDatabaseMakesTheChosenFileTheMasterCopy()
        Dim form As Form1 = Start()
        IO.File.Copy(AppPath & "printSaver_Sample.mdb", "chosen.mdb")
        ' Emptying Deposit makes the chosen file differ from the sample, so the byte comparison
        ' proves that this file, not the sample, became the master.
        Execute("chosen.mdb", "DELETE FROM Deposit")
        form.OpenFileDialog1.InitialDirectory = Run
        form.OpenFileDialog1.FileName = "chosen.mdb"

        ' The callback accepts the file dialog with the file name set above.
        Answer(Sub() form.SelectDB.PerformClick(), Sub(dialog) dialog.AcceptButton.PerformClick())

        Assert.Equal(IO.File.ReadAllBytes("chosen.mdb"), IO.File.ReadAllBytes("C:\Temp\printSaverAll.mdb"))
    End Sub
End Class
