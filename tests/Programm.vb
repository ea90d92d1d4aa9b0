Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's window on a store file written for the test, answers its message boxes
''' and dialogs in the order given and keeps the text each one showed.
''' </summary>
Module Programm

    ' A message in every standard folder; subfolders under Inbox, Drafts, SentItems and DeletedItems.
    Public Const Beispiel As String =
        "Inbox|0|2026-12-01T10:15:00Z|Tom|0170 1234|0151 99|Hallo; Tom\nwie geht's?" & vbLf &
        "Inbox|1|2026-12-02T08:00:00Z|Eva|030 456789||Guten Morgen" & vbLf &
        "Inbox\Work|1|2026-11-30T12:00:00Z|Chef|0800||Meeting" & vbLf &
        "Inbox\Privat" & vbLf &
        "Inbox\Sport|0|2026-11-29T12:00:00Z|Trainer|0171||Training" & vbLf &
        "Outbox|1|2026-12-03T09:00:00Z|||0172|Bin unterwegs" & vbLf &
        "SentItems|1|2026-12-04T18:30:00Z|Lena|0987|0987|Danke" & vbLf &
        "SentItems\Alt|1|2025-01-01T00:00:00Z|Lena|0987|0987|Alt" & vbLf &
        "Drafts|0|2026-12-05T07:00:00Z||||Entwurf" & vbLf &
        "Drafts\Ideen|0|2026-12-05T07:00:00Z||||Idee" & vbLf &
        "Drafts\Mehr" & vbLf &
        "DeletedItems|1|2026-10-01T07:00:00Z|Spam|1234||Werbung" & vbLf &
        "DeletedItems\Gesendete Ob" & vbLf & "DeletedItems\Alt1" & vbLf & "DeletedItems\Alt2" & vbLf & "DeletedItems\Alt3"

    ''' <summary>
    ''' Texts of the modal windows Tick answered, oldest first; Start clears it.
    ''' </summary>
    Public Shown As New List(Of String)
    Public Fenster As Form1
    ''' <summary>
    ''' Answers waiting for the next unanswered modal window, shared by every timer that Answer
    ''' starts.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of DialogResult)

    Function Start(ByVal store As String, Optional ByVal kultur As String = "en-US") As Form1
        ' Both cultures are set. The UI culture picks the program's language in readSprache, and
        ' the culture formats the dates the tests compare.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(kultur)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(kultur)
        Dim datei = Path.GetTempFileName()
        ' Tests write fields separated by |, while Store reads tabs.
        File.WriteAllText(datei, store.Replace("|", vbTab))
        ' Each test gets a new temp file, so SMS_STORE changes, and Store.Root loads the new file
        ' because its path differs from the one loaded before.
        Environment.SetEnvironmentVariable("SMS_STORE", datei)
        ' Otherwise an earlier test's backup files would be read by restore or appended to.
        If Directory.Exists(Backup("")) Then Directory.Delete(Backup(""), True)
        ' Module fields keep their values from test to test, which is also why the tests run one
        ' at a time.
        shareware.Share = True : unr = False : Demo = False
        Shown.Clear()
        Fenster = New Form1
        ' The OK is queued before Show because opening the form shows a modal box, and the timer
        ' can only answer it while that box's message loop runs.
        Answer(DialogResult.OK)
        Fenster.Show()
        Return Fenster
    End Function

    Sub Ende()
        If Fenster IsNot Nothing Then Fenster.Dispose()
    End Sub

    Function Backup(ByVal datei As String) As String
        ' Backup("") gives the Backup folder itself, which sits beside Form1's assembly.
        Return Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "Backup", datei)
    End Function

    Function Konto() As InTheHand.WindowsMobile.PocketOutlook.SmsAccount
        ' Each call opens a new session, but the stub account reads the one store of the process,
        ' so it sees every change the form made.
        Return New InTheHand.WindowsMobile.PocketOutlook.OutlookSession().SmsAccount
    End Function

    Function Anzahl(ByVal ordner As IEnumerable) As Integer
        ' Enumerating a folder yields its own messages only, so subfolders are not counted.
        Return ordner.Cast(Of Object)().Count()
    End Function

    ' Raises a protected event method of a control, as the user's key or click would.
    Sub Raise(ByVal control As Control, ByVal methode As String, ByVal e As EventArgs)
        ' If the control's type has no such non-public instance method, GetMethod returns Nothing
        ' and the Invoke call throws.
        control.GetType().GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Sub Answer(ByVal ParamArray results() As DialogResult)
        For Each r In results
            answers.Enqueue(r)
        Next
        ' Each call starts its own 50 ms timer. Its ticks run on the UI thread, including inside a
        ' modal box's message loop.
        Dim uhr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler uhr.Tick, AddressOf Tick
        uhr.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' The open forms are copied first, because answering a modal form closes it and changes
        ' OpenForms.
        For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Modal AndAlso f.DialogResult = DialogResult.None AndAlso answers.Count > 0 Then
                ' A message box form keeps its text in the private field msgbox_text. Other
                ' dialogs, such as Form2, are recorded as their controls' texts joined by |.
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Shown.Add(If(text Is Nothing, String.Join("|", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)), CStr(text.GetValue(f))))
                f.DialogResult = answers.Dequeue()
            End If
        Next
        ' Once the queue is empty the timer disposes itself; any other running timer does the same
        ' on its next tick.
        If answers.Count = 0 Then DirectCast(sender, System.Windows.Forms.Timer).Dispose()
    End Sub

End Module
