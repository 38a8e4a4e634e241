Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs in a fresh working folder, where the program's C:\Temp and C:\czdata paths land,
''' with no settings left in the program's Config files and a registry of its own.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Shared ReadOnly AppPath As String = AppDomain.CurrentDomain.BaseDirectory
    Protected ReadOnly Run As String = Path.Combine(Path.GetTempPath(), "czpjr-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly forms As New List(Of Form)

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "czpjr-registry"))
    End Sub

    Protected Sub New()
        Directory.CreateDirectory(Run)
        Environment.CurrentDirectory = Run
        For Each setting As String In Directory.GetFiles(AppPath).Where(Function(f) Path.GetFileName(f).StartsWith("Config\"))
            IO.File.Delete(setting)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In forms
            form.Dispose()
        Next
        Environment.CurrentDirectory = AppPath
        Directory.Delete(Run, True)
    End Sub

    ''' <summary>
    ''' Writes Config\sqlsetting as Settings' OK does, then makes and shows Form1 as Sub Main does.
    ''' </summary>
    Protected Function Start(Optional ByVal sqlSetting As String = Nothing) As Form1
        If sqlSetting IsNot Nothing Then IO.File.WriteAllText(AppPath & "Config\sqlsetting", sqlSetting & vbCrLf)
        Dim form As New Form1()
        forms.Add(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Runs act; the first form that opens meanwhile (a message box, a file dialog, the Settings
    ''' dialog) goes to answer, which closes it. What answer throws is thrown once act is done.
    ''' </summary>
    Protected Shared Sub Answer(ByVal act As Action, ByVal answer As Action(Of Form))
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        Dim answered As Boolean
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not before.Contains(f))
                If dialog Is Nothing Then Return
                timer.Stop()
                answered = True
                Try
                    answer(dialog)
                Catch ex As Exception
                    failure = ex
                    dialog.Close()
                End Try
            End Sub
        timer.Start()
        act()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("The answer failed", failure)
        Assert.True(answered, "No dialog opened.")
    End Sub

    Protected Shared Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>
    ''' Clicks the Settings link, as a user does, and hands the dialog to use, which closes it.
    ''' </summary>
    Protected Shared Sub OpenSettings(ByVal form As Form1, ByVal use As Action(Of Translation))
        Dim link As LinkLabel = form.LinkLabel2
        Dim click As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        Answer(Sub() click.Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))}),
               Sub(dialog) use(DirectCast(dialog, Translation)))
    End Sub

    ''' <summary>
    ''' What the report viewer shows.
    ''' </summary>
    Protected Shared Function Shown(ByVal form As Form1) As String
        Return form.Controls("crystalReportViewer").Text
    End Function

    ''' <summary>
    ''' The title in a shipped report file, such as "s8" for Report\s8.rpt.
    ''' </summary>
    Protected Shared Function Title(ByVal report As String) As String
        Return IO.File.ReadAllLines(AppPath & "Report\" & report & ".rpt")(0).Substring("Title: ".Length)
    End Function

    Protected Shared Function Rows(ByVal database As String, ByVal sql As String) As List(Of String)
        Dim values As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & database & ";FailIfMissing=True")
            connection.Open()
            Using command As New SqliteCommand(sql, connection), reader As SqliteDataReader = command.ExecuteReader()
                While reader.Read()
                    values.Add(Convert.ToString(reader(0)))
                End While
            End Using
        End Using
        Return values
    End Function

    Protected Shared Sub Execute(ByVal database As String, ByVal sql As String)
        Using connection As New SqliteConnection("Data Source=" & database & ";FailIfMissing=True")
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class
