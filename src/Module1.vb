''' <summary>
''' The program's globals and the helpers that Form1 calls.
''' </summary>
Module Module1

    ' Placeholders: the maker's addresses are not in the files (see README).
    Const MailAdresse As String = "info@example.com"
    Const WebSeite As String = "http://www.example.com/"

    Public app As String, exe As String, ver As String
    ' 0 Deutsch, 1 English
    Public Sprache As Integer
    Public Pfad As String
    Public Power As Boolean
    Public anh As Boolean
    Public unr As Boolean
    Public Demo As Boolean
    Public vga As Boolean
    Public ppc As Boolean
    ' Filled from index 1 by the backup, so Length - 1 is the number of subfolders.
    Public subfolder(0) As String
    ' data(1) to data(4): name, number, date and text of the message that Form2 shows.
    Public data(4) As String

    Sub readSprache()
        'Sprache der Oberfläche
        If Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "de" Then Sprache = 0 Else Sprache = 1

        'VGA Bildschirm mit 192 dpi, die Formulare sind für 96 dpi angelegt
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            vga = g.DpiX >= 192
        End Using

    End Sub

    Function apath() As String
        'Programmverzeichnis
        Return IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & "\"

    End Function

    Sub mouse(ByVal n As Integer)
        'Maus 11=warten, 0=normal
        If n = 11 Then Cursor.Current = Cursors.WaitCursor Else Cursor.Current = Cursors.Default

    End Sub

    Function MsgBoxB(ByVal text As String, ByVal style As MsgBoxStyle, ByVal titel As String) As MsgBoxResult
        'Meldung der Pocket PC Variante
        Return MsgBox(text, style, titel)

    End Function

    Sub ProgrammInfo()
        Dim n As String = vbCrLf
        If Sprache = 0 Then
            MsgBox(app & n & "Version " & ver & n & n & "Sichert, löscht und stellt die SMS Ordner wieder her.", MsgBoxStyle.Information, "Info...")
        Else
            MsgBox(app & n & "Version " & ver & n & n & "Backs up, deletes and restores the SMS folders.", MsgBoxStyle.Information, "Info...")
        End If

    End Sub

    Sub mailTorvirel()
        'neue eMail an den Autor
        On Error Resume Next
        Process.Start("mailto:" & MailAdresse & "?subject=" & Uri.EscapeDataString(app & " " & ver))

    End Sub

    Sub wwwTorvirel()
        'Internetseite des Autors
        On Error Resume Next
        Process.Start(WebSeite)

    End Sub

End Module
