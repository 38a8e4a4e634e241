' Fills the text boxes _TextPN_2 to _TextPN_33 from pipe-delimited files in a Config folder under
' the application's base directory. On load it picks a GroupList entry from Config\language and
' then applies per-box text from Config\treport. When the GroupList selection changes, it reads a
' file named after the selected entry and spreads each line's fields across the boxes through
' FillTextBox. All paths are built from App_Path, and each procedure closes the Visual Basic file
' channels it opens before it returns normally.
Imports System.Windows.Forms.MessageBox
Imports System.Char
Partial Public Class Translation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two independent passes, language first and treport second, so treport text is applied
    ''' last and wins for every box it names.
    ''' </summary>
    Private Sub Translation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fso As Object
        Dim st As String
        Dim captionFields() As String
        Dim languageFields() As String
        Dim slist As String
        Dim num As String
        ' The FileSystemObject is late-bound COM, so calls on fso resolve only at run time. This
        ' requires Option Strict Off.
        fso = CreateObject("Scripting.FileSystemObject")
        If fso.FileExists(App_Path() & "Config\language") = True Then
            ' FileLen returns a Long, and a non-zero length converts to True, so an empty file is
            ' skipped without being opened.
            If FileLen(App_Path() & "Config\language") Then
                ' This uses channel 2 while GroupList.Text is being assigned. If that assignment
                ' raises SelectedIndexChanged, the handler opens channel 1, which does not collide
                ' with this one.
                FileOpen(2, App_Path() & "Config\language", OpenMode.Input)
                Do While Not (EOF(2))
                    st = LineInput(2)
                    languageFields = Split(st, "|")
                    ' Each non-English first field replaces the previous one, so the last such
                    ' line decides the selection. For lines "A|x", "English|y", "B|z" the result
                    ' is B; a file listing only English leaves GroupList.Text unchanged.
                    If languageFields(0) <> "English" Then GroupList.Text = languageFields(0)
                Loop
                FileClose(2)
            End If
        End If

        If fso.FileExists(App_Path() & "Config\treport") = True Then
            ' Comparing a Long with Nothing compares it with 0, so this is the same empty-file
            ' test as above.
            If FileLen(App_Path() & "Config\treport") <> Nothing Then
                FileOpen(1, App_Path() & "Config\treport", OpenMode.Input)
                Do While Not (EOF(1))
                    slist = LineInput(1)
                    ' Each line is "number|…|caption". The second field is ignored. Every line
                    ' must have at least three fields, or captionFields(2) is out of range.
                    captionFields = Split(slist, "|")
                    num = captionFields(0)
                    ' Only the numbers 2 to 33 match a box, and lines with any other number are
                    ' ignored. A later line with the same number overwrites the text from an
                    ' earlier one.
                    Select Case num
                        Case "2"
                            _TextPN_2.Text = captionFields(2)
                        Case "3"
                            _TextPN_3.Text = captionFields(2)
                        Case "4"
                            _TextPN_4.Text = captionFields(2)
                        Case "5"
                            _TextPN_5.Text = captionFields(2)
                        Case "6"
                            _TextPN_6.Text = captionFields(2)
                        Case "7"
                            _TextPN_7.Text = captionFields(2)
                        Case "8"
                            _TextPN_8.Text = captionFields(2)
                        Case "9"
                            _TextPN_9.Text = captionFields(2)
                        Case "10"
                            _TextPN_10.Text = captionFields(2)
                        Case "11"
                            _TextPN_11.Text = captionFields(2)
                        Case "12"
                            _TextPN_12.Text = captionFields(2)
                        Case "13"
                            _TextPN_13.Text = captionFields(2)
                        Case "14"
                            _TextPN_14.Text = captionFields(2)
                        Case "15"
                            _TextPN_15.Text = captionFields(2)
                        Case "16"
                            _TextPN_16.Text = captionFields(2)
                        Case "17"
                            _TextPN_17.Text = captionFields(2)
                        Case "18"
                            _TextPN_18.Text = captionFields(2)
                        Case "19"
                            _TextPN_19.Text = captionFields(2)
                        Case "20"
                            _TextPN_20.Text = captionFields(2)
                        Case "21"
                            _TextPN_21.Text = captionFields(2)
                        Case "22"
                            _TextPN_22.Text = captionFields(2)
                        Case "23"
                            _TextPN_23.Text = captionFields(2)
                        Case "24"
                            _TextPN_24.Text = captionFields(2)
                        Case "25"
                            _TextPN_25.Text = captionFields(2)
                        Case "26"
                            _TextPN_26.Text = captionFields(2)
                        Case "27"
                            _TextPN_27.Text = captionFields(2)
                        Case "28"
                            _TextPN_28.Text = captionFields(2)
                        Case "29"
                            _TextPN_29.Text = captionFields(2)
                        Case "30"
                            _TextPN_30.Text = captionFields(2)
                        Case "31"
                            _TextPN_31.Text = captionFields(2)
                        Case "32"
                            _TextPN_32.Text = captionFields(2)
                        Case "33"
                            _TextPN_33.Text = captionFields(2)
                    End Select
                Loop
                FileClose(1)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Callers append "Config\..." directly, which relies on BaseDirectory ending with a path
    ''' separator.
    ''' </summary>
    Private Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function
    ''' <summary>
    ''' Maps field i of one pipe-delimited line to box i+2, so fields 0 to 31 fill boxes 2 to 33.
    ''' </summary>
    Private Sub FillTextBox(ByVal temp As String)
        ' A line with too few fields makes contents(n) throw. The error is skipped, so the boxes
        ' past the last field keep their earlier text instead of being cleared.
        On Error Resume Next
        Dim contents() As String
        Dim boxNumber As Integer
        contents = Split(temp, "|")
        ' For example, "a|b|c" sets box 2 to "a", box 3 to "b" and box 4 to "c"; each access from
        ' contents(3) on fails and is skipped.
        For boxNumber = 2 To 33
            Select Case boxNumber
                Case 2
                    _TextPN_2.Text = contents(0)
                Case 3
                    _TextPN_3.Text = contents(1)
                Case 4
                    _TextPN_4.Text = contents(2)
                Case 5
                    _TextPN_5.Text = contents(3)
                Case 6
                    _TextPN_6.Text = contents(4)
                Case 7
                    _TextPN_7.Text = contents(5)
                Case 8
                    _TextPN_8.Text = contents(6)
                Case 9
                    _TextPN_9.Text = contents(7)
                Case 10
                    _TextPN_10.Text = contents(8)
                Case 11
                    _TextPN_11.Text = contents(9)
                Case 12
                    _TextPN_12.Text = contents(10)
                Case 13
                    _TextPN_13.Text = contents(11)
                Case 14
                    _TextPN_14.Text = contents(12)
                Case 15
                    _TextPN_15.Text = contents(13)
                Case 16
                    _TextPN_16.Text = contents(14)
                Case 17
                    _TextPN_17.Text = contents(15)
                Case 18
                    _TextPN_18.Text = contents(16)
                Case 19
                    _TextPN_19.Text = contents(17)
                Case 20
                    _TextPN_20.Text = contents(18)
                Case 21
                    _TextPN_21.Text = contents(19)
                Case 22
                    _TextPN_22.Text = contents(20)
                Case 23
                    _TextPN_23.Text = contents(21)
                Case 24
                    _TextPN_24.Text = contents(22)
                Case 25
                    _TextPN_25.Text = contents(23)
                Case 26
                    _TextPN_26.Text = contents(24)
                Case 27
                    _TextPN_27.Text = contents(25)
                Case 28
                    _TextPN_28.Text = contents(26)
                Case 29
                    _TextPN_29.Text = contents(27)
                Case 30
                    _TextPN_30.Text = contents(28)
                Case 31
                    _TextPN_31.Text = contents(29)
                Case 32
                    _TextPN_32.Text = contents(30)
                Case 33
                    _TextPN_33.Text = contents(31)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Loads the boxes for the newly selected entry. It first tries Config\&lt;entry&gt;, then
    ''' Config\Report\&lt;entry&gt;.txt, and blanks the boxes when neither file exists.
    ''' </summary>
    Private Sub GroupList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupList.SelectedIndexChanged
        Dim fso As Object
        Dim st As String
        ' Any other failing statement, such as a read error, is skipped and the handler carries on.
        On Error Resume Next
        fso = CreateObject("Scripting.FileSystemObject")
        ' The plain file name is preferred, and the Report folder is consulted only when no such
        ' file exists.
        If fso.FileExists(App_Path() & "Config\" & GroupList.Text) Then
            If fso.FileExists(App_Path() & "Config\" & GroupList.Text) = True Then
                ' An existing but empty file is not read at all, so the boxes keep whatever the
                ' previous selection put in them.
                If FileLen(App_Path() & "Config\" & GroupList.Text) <> Nothing Then
                    FileOpen(1, App_Path() & "Config\" & GroupList.Text, OpenMode.Input)
                    ' A file that cannot be opened, e.g. one locked by another program, is not read.
                    If Err.Number <> 0 Then Exit Sub
                    st = ""
                    ' Every line is passed to FillTextBox in turn, so later lines overwrite
                    ' earlier ones field by field. Where a later line is shorter, the boxes beyond
                    ' its last field keep the values from the earlier line.
                    Do While Not (EOF(1))
                        st = LineInput(1)
                        FillTextBox(st)
                    Loop
                    ' Closing channel 1 here frees it for the next selection change, which reopens
                    ' the same channel number.
                    FileClose(1)
                End If
            Else
                FillTextBox("||||||||||||||||||||||||||||||||")
            End If
        Else
            ' The Report folder file has a .txt extension that is not part of the GroupList text.
            If fso.FileExists(App_Path & "Config\Report\" & GroupList.Text & ".txt") Then
                ' As with the first path, a zero-length file is skipped and the current box text
                ' is left in place.
                If FileLen(App_Path & "Config\Report\" & GroupList.Text & ".txt") <> Nothing Then
                    FileOpen(1, App_Path() & "Config\Report\" & GroupList.Text & ".txt", OpenMode.Input)
                    If Err.Number <> 0 Then Exit Sub
                    st = ""
                    Do While Not (EOF(1))
                        st = LineInput(1)
                        FillTextBox(st)
                    Loop
                    FileClose(1)
                End If
            Else
                ' A string made only of separators splits into empty fields, which clear the boxes
                ' rather than leaving the previous entry's text showing.
                FillTextBox("||||||||||||||||||||||||||||||||")
            End If
        End If
    End Sub
End Class
