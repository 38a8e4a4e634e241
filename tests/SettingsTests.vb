''' <summary>
''' Checks the settings dialog: how it loads the saved language and captions, fills captions when a
''' language is picked, and what Save and Cancel write. Each test opens the dialog on a started main
''' form through OpenSettings and acts on it from the callback. It then inspects Config files under
''' AppPath and the Report table of the copied database through Rows and Execute. Caption box
''' _TextPN_n is tied to entry n of the caption lists. Save writes the chosen language to
''' Config\language, its captions to a file named after the language and to the treport list, and
''' into the Report table.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    Private Const ReportCopy As String = "C:\Temp\report.mdb"

    <Fact>
    Public Sub OpeningShowsTheSavedLanguageAndCaptions()
        IO.File.WriteAllText(AppPath & "Config\language", "French|" & vbCrLf)
        ' Each treport line holds the caption number, the default and the translation; numbers 2
        ' and 33 map to _TextPN_2 and _TextPN_33.
        IO.File.WriteAllText(AppPath & "Config\treport", "2|Printed Date|Date d'impression" & vbCrLf & "33|Customized|Personnalise" & vbCrLf)
        Dim language, first, last As String

        OpenSettings(Start(), Sub(settings)
                                  language = settings.GroupList.Text
                                  first = settings._TextPN_2.Text
                                  last = settings._TextPN_33.Text
                                  settings.Cancel.PerformClick()
                              End Sub)

        Assert.Equal({"French", "Date d'impression", "Personnalise"}, {language, first, last})
    End Sub

    <Fact>
    Public Sub PickingALanguageFillsTheCaptionsFromItsFile()
        IO.File.WriteAllText(AppPath & "Config\German", "Druckdatum|Zuletzt geaendert" & vbCrLf)
        ' Translations can come from Config\<language> or from Config\Report\<language>.txt, and
        ' their fields fill _TextPN_2, _TextPN_3 and so on in order.
        IO.File.WriteAllText(AppPath & "Config\Report\Spanish.txt", "Fecha de impresion|Ultima modificacion" & vbCrLf)
        Dim german, spanish, italian, locked As String

        OpenSettings(Start(), Sub(settings)
                                  settings.GroupList.SelectedItem = "German"
                                  german = settings._TextPN_2.Text & "|" & settings._TextPN_3.Text
                                  settings.GroupList.SelectedItem = "Spanish"
                                  spanish = settings._TextPN_2.Text & "|" & settings._TextPN_3.Text
                                  ' No file exists for Italian, so its captions come out blank.
                                  settings.GroupList.SelectedItem = "Italian"
                                  italian = settings._TextPN_2.Text & "|" & settings._TextPN_3.Text
                                  ' An exclusive lock makes the German file unreadable; picking
                                  ' German then gives blank captions, and no exception escapes the
                                  ' dialog.
                                  Using lock As New FileStream(AppPath & "Config\German", FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                                      settings.GroupList.SelectedItem = "German"
                                  End Using
                                  locked = settings._TextPN_2.Text & "|" & settings._TextPN_3.Text
                                  settings.Cancel.PerformClick()
                              End Sub)

        Assert.Equal("Druckdatum|Zuletzt geaendert", german)
        Assert.Equal("Fecha de impresion|Ultima modificacion", spanish)
        Assert.Equal("|", italian)
        Assert.Equal("|", locked)
    End Sub

    <Fact>
    Public Sub OkSavesTheSettingsAndTheTranslationsAndCloses()
        Dim form As Form1 = Start()
        Dim stillOpen As Boolean = True

        OpenSettings(form, Sub(settings)
                               ' Only the server, login and password are typed. The saved line
                               ' below shows the database name and authentication kind coming from
                               ' the dialog's own defaults.
                               settings.SqlSel.PerformClick()
                               settings.TextBox1.Text = "dbhost"
                               settings.TextBox2.Text = "sa"
                               settings.TextBox3.Text = "secret"
                               settings.GroupList.SelectedItem = "French"
                               settings._TextPN_2.Text = "Date d'impression"
                               settings.Save.PerformClick()
                               ' Visible is false when read after Save, which shows that Save
                               ' closes the dialog.
                               stillOpen = settings.Visible
                           End Sub)

        Assert.False(stillOpen)
        Assert.Equal("0|dbhost|sa|secret|PrintSaver|SQL Server Authentication", IO.File.ReadAllLines(AppPath & "Config\sqlsetting")(0))
        Assert.Equal("French|", IO.File.ReadAllLines(AppPath & "Config\language")(0))
        Assert.StartsWith("Date d'impression|", IO.File.ReadAllLines(AppPath & "Config\French")(0))
        ' The line keeps the default next to the new translation.
        Assert.Contains("2|Printed Date|Date d'impression", IO.File.ReadAllLines(AppPath & "Config\treport"))
        Assert.Equal({"Date d'impression"}, Rows(ReportCopy, "SELECT PrintedDate FROM Report"))

        Dim server As String = Nothing
        ' A second start must read the saved SQL Server choice and the server name back.
        OpenSettings(Start(), Sub(settings)
                                  If settings.SqlSel.Checked Then server = settings.TextBox1.Text
                                  settings.Cancel.PerformClick()
                              End Sub)
        Assert.Equal("dbhost", server)

        ' Jet takes at most 255 characters in a text field.
        Execute(ReportCopy, "CREATE TRIGGER FieldSize BEFORE INSERT ON Report WHEN length(NEW.PrintedDate) > 255 BEGIN SELECT RAISE(ABORT, 'The field is too small.'); END")
        Dim message As String = Nothing
        OpenSettings(form, Sub(settings)
                               ' 256 characters is one over the limit that the trigger enforces,
                               ' so the database write on Save fails.
                               settings._TextPN_2.Text = New String("x"c, 256)
                               Answer(Sub() settings.Save.PerformClick(), Sub(box)
                                                                              message = MessageText(box)
                                                                              box.Close()
                                                                          End Sub)
                           End Sub)
        ' The database error reaches the user in a message box instead of being thrown.
        Assert.Contains("The field is too small.", message)
        ' The failed save leaves the earlier caption in the table.
        Assert.Equal({"Date d'impression"}, Rows(ReportCopy, "SELECT PrintedDate FROM Report"))
    End Sub

    <Fact>
    Public Sub OkStoresTheDefaultCaptionsForEnglishOrWhenNothingIsTranslated()
        Dim form As Form1 = Start()
        Execute(ReportCopy, "UPDATE Report SET PrintedDate = 'Date d''impression', Customized = 'Personnalise'")

        OpenSettings(form, Sub(settings)
                               ' With English chosen, Save stores the default captions even though
                               ' a box was edited, overwriting both translated columns.
                               settings.GroupList.SelectedItem = "English"
                               settings._TextPN_2.Text = "Date d'impression"
                               settings.Save.PerformClick()
                           End Sub)

        Assert.Equal({"Printed Date|Customized"}, Rows(ReportCopy, "SELECT PrintedDate || '|' || Customized FROM Report"))
        Execute(ReportCopy, "UPDATE Report SET PrintedDate = 'Date d''impression'")

        OpenSettings(form, Sub(settings)
                               settings.GroupList.SelectedItem = "French"
                               ' A caption of only a space counts as untranslated, so the default
                               ' is stored and Config\language is left empty.
                               settings._TextPN_2.Text = " "
                               settings.Save.PerformClick()
                           End Sub)

        Assert.Equal({"Printed Date"}, Rows(ReportCopy, "SELECT PrintedDate FROM Report"))
        Assert.Equal(0L, New FileInfo(AppPath & "Config\language").Length)
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutSaving()
        Dim stillOpen As Boolean = True

        OpenSettings(Start(), Sub(settings)
                                  settings.SqlSel.PerformClick()
                                  settings.GroupList.SelectedItem = "French"
                                  settings._TextPN_2.Text = "Date d'impression"
                                  settings.Cancel.PerformClick()
                                  ' Visible is false here, so Cancel hides the dialog.
                                  stillOpen = settings.Visible
                              End Sub)

        Assert.False(stillOpen)
        ' No file named with the Config\ prefix may appear under AppPath, and the table keeps its
        ' default caption.
        Assert.False(Directory.GetFiles(AppPath).Any(Function(f) Path.GetFileName(f).StartsWith("Config\")))
        Assert.Equal({"Printed Date"}, Rows(ReportCopy, "SELECT PrintedDate FROM Report"))
    End Sub

    <Fact>
    Public Sub TestConnectionTellsWhetherTheLogonNamesAServer()
        Dim statuses As New List(Of String)

        OpenSettings(Start(), Sub(settings)
                                  settings.SqlSel.PerformClick()
                                  settings.TextBox1.Text = "dbhost"
                                  ' The same logon is checked twice, differing only in the server
                                  ' name.
                                  settings.btnConnect.PerformClick()
                                  statuses.Add(settings.TextBox6.Text)
                                  settings.TextBox1.Text = ""
                                  settings.btnConnect.PerformClick()
                                  statuses.Add(settings.TextBox6.Text)
                                  settings.Cancel.PerformClick()
                              End Sub)

        Assert.Equal({"Connection OK", "Connection Failed"}, statuses)
    End Sub
End Class
