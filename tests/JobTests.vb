Imports System.IO
Imports InTheHand.WindowsMobile.PocketOutlook

''' <summary>
''' One test a job of JOBS.md, each started from the program's own window.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so each test's window
    ''' is disposed before the next test calls Start.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ende()
    End Sub

    <Fact>
    Sub Start_ListsFoldersAndInboxAndShowsSharewareNotice()
        Dim form = Start(Beispiel)
        Dim folders = form.ComboBox1.Items.Cast(Of String)().ToList()
        ' The combo lists the five standard folders in this order, then the subfolders as
        ' parent\name. The expected subfolder order (Drafts, DeletedItems, SentItems, Inbox)
        ' differs from the order of the store file and of Subfolder.txt.
        Assert.Equal({"Inbox", "Outbox", "SentItems", "DeletedItems", "Drafts", "Drafts\Ideen", "Drafts\Mehr",
                      "DeletedItems\Gesendete Ob", "DeletedItems\Alt1", "DeletedItems\Alt2", "DeletedItems\Alt3",
                      "SentItems\Alt", "Inbox\Work", "Inbox\Privat", "Inbox\Sport"}, folders)
        ' Only the Inbox's own two messages are listed; Inbox\Work's message is not.
        Assert.Equal(2, form.ListView1.Items.Count)
        Dim tom = form.ListView1.Items(0)
        ' The columns are sender name, number, received time turned to local time and formatted in
        ' the test culture, body with its line break kept, and recipients.
        Assert.Equal({"Tom", "0170 1234", New Date(2026, 12, 1, 10, 15, 0, DateTimeKind.Utc).ToLocalTime().ToString(), "Hallo; Tom" & vbCrLf & "wie geht's?", "0151 99"},
                     tom.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
        Assert.Contains("shareware version of SMS Backup (SP) 2.4", Shown.Single())
    End Sub

    <Fact>
    Sub Language_GermanUiShowsGermanTexts()
        ' A German UI culture makes the program choose German texts. The combo shows Inbox under a
        ' German name, but the subfolder part stays Work.
        Dim form = Start(Beispiel, "de-DE")
        Assert.Equal({"Beenden", "Menü", "Sichern", "Wiederherstellen", "Nummer", "Datum"},
                     {form.MenuItem1.Text, form.MenuItem2.Text, form.MenuItem3.Text, form.MenuItem13.Text, form.ColumnHeader2.Text, form.ColumnHeader3.Text})
        Assert.Contains("Posteingang\Work", form.ComboBox1.Items.Cast(Of String)())
        ' The Inbox holds one read and one unread message and the status shows 2, so the status
        ' counts the listed rows.
        Assert.Equal("Lesen: 2", form.Label1.Text)
        Assert.Contains("Shareware Version", Shown.Single())
        ' Selecting the translated entry must still open the store folder Inbox\Work.
        form.ComboBox1.SelectedItem = "Posteingang\Work"
        Assert.Equal("Chef", form.ListView1.Items(0).Text)
    End Sub

    <Fact>
    Sub ShowFolder_ChoosingAComboEntryListsThatFolder()
        Dim form = Start(Beispiel)
        ' SentItems\Alt holds one message; column 3 holds the body and column 4 the recipients.
        form.ComboBox1.SelectedItem = "SentItems\Alt"
        Assert.Equal("Alt", form.ListView1.Items.Cast(Of ListViewItem)().Single().SubItems(3).Text)
        form.ComboBox1.SelectedItem = "Outbox"
        Assert.Equal("0172", form.ListView1.Items(0).SubItems(4).Text)
        Assert.Equal("Read: 1", form.Label1.Text)
    End Sub

    <Fact>
    Sub Backup_WritesEveryFolderAndTheSubfolderList()
        Dim form = Start(Beispiel)
        ' The three answers go to the backup's dialogs in order. RuleTests shows that the second
        ' answer chooses between appending (Yes) and overwriting (No).
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        form.MenuItem3.PerformClick()
        Dim datum = New Date(2026, 12, 1, 10, 15, 0, DateTimeKind.Utc).ToLocalTime().ToString()
        ' Each backup line holds the row index, name, number, local date, body and recipients,
        ' separated by semicolons. In the body the semicolon becomes a comma and the line break a
        ' space, so each message stays one line. Eva has no recipients, so her line ends with an
        ' empty field.
        Assert.Equal({"0;Tom;0170 1234;" & datum & ";Hallo, Tom wie geht's?;0151 99", "1;Eva;030 456789;" & New Date(2026, 12, 2, 8, 0, 0, DateTimeKind.Utc).ToLocalTime().ToString() & ";Guten Morgen;"},
                     File.ReadAllLines(Backup("SMS-Inbox.txt")))
        ' Each folder here holds one message and gives a one-line file. A subfolder's file is
        ' named parent-child, as in Inbox-Work.
        For Each name In {"Outbox", "SentItems", "DeletedItems", "Drafts", "Inbox-Work", "Drafts-Ideen", "SentItems-Alt"}
            Assert.Single(File.ReadAllLines(Backup("SMS-" & name & ".txt")))
        Next
        ' Subfolder.txt starts with the count, 10, followed by one parent-child name for each
        ' subfolder, empty ones included.
        Assert.Equal({"10", "Inbox-Work", "Inbox-Privat", "Inbox-Sport", "Drafts-Ideen", "Drafts-Mehr", "DeletedItems-Gesendete Ob",
                      "DeletedItems-Alt1", "DeletedItems-Alt2", "DeletedItems-Alt3", "SentItems-Alt"}, File.ReadAllLines(Backup("Subfolder.txt")))
        Assert.Contains(Backup(""), Shown.Last().Replace("\", "/"))

        ' A directory in place of SMS-Outbox.txt makes writing that file fail. The click must
        ' still return and report the failure.
        File.Delete(Backup("SMS-Outbox.txt")) : Directory.CreateDirectory(Backup("SMS-Outbox.txt"))
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        form.MenuItem3.PerformClick()
        Assert.StartsWith("The backup failed", Shown.Last())
    End Sub

    <Fact>
    Sub Restore_LockedWhileShareware_BehindTheCheckRecreatesFoldersAndMessages()
        Dim form = Start(Beispiel)
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        ' The backup and then the delete-all leave empty folders and a full backup for the restore
        ' to work from.
        form.MenuItem3.PerformClick()
        Answer(DialogResult.Yes)
        form.MenuItem6.PerformClick()

        ' While Share is True, restore shows only the notice, which this OK answers, and the Inbox
        ' stays empty.
        Answer(DialogResult.OK)
        form.MenuItem13.PerformClick()
        Assert.Contains("shareware version", Shown.Last())
        Assert.Equal(0, Anzahl(Konto().Inbox))

        ' Share is a module field, and Start sets it back to True for the next test.
        shareware.Share = False
        Answer(DialogResult.Yes)
        form.MenuItem13.PerformClick()
        ' Messages come back in backup order, subfolders included.
        Assert.Equal({"Tom", "Eva"}, Konto().Inbox.Cast(Of SmsMessage)().Select(Function(m) m.From.Name))
        Assert.Equal("Meeting", Konto().Inbox.Folders("Work").Cast(Of SmsMessage)().Single().Body)
        Assert.Equal(1, Anzahl(Konto().SentItems.Folders("Alt")))
        ' DeletedItems gets its four empty subfolders back from Subfolder.txt.
        Assert.Equal(4, Konto().DeletedItems.Folders.Count)
        Assert.Equal(2, form.ListView1.Items.Count)
    End Sub

    <Fact>
    Sub DeleteInbox_EmptiesTheInbox()
        Dim form = Start(Beispiel)
        Answer(DialogResult.Yes)
        ' This delete removes only the Inbox's own messages; its subfolder Work keeps its one
        ' message.
        form.MenuItem5.PerformClick()
        Assert.Equal(0, Anzahl(Konto().Inbox))
        Assert.Equal(0, form.ListView1.Items.Count)
        Assert.Equal(1, Anzahl(Konto().Inbox.Folders("Work")))
    End Sub

    <Fact>
    Sub DeleteAll_EmptiesTheFiveFoldersAndRemovesTheirSubfolders()
        Dim form = Start(Beispiel)
        Answer(DialogResult.Yes)
        ' Delete-all clears the messages and subfolders of each standard folder, so only the five
        ' standard entries remain in the combo.
        form.MenuItem6.PerformClick()
        For Each ordner In Konto().Folders.Cast(Of SmsMessageFolder)()
            Assert.Equal(0, Anzahl(ordner))
            Assert.Equal(0, ordner.Folders.Count)
        Next
        Assert.Equal(5, form.ComboBox1.Items.Count)
    End Sub

    <Fact>
    Sub DeleteActualFolder_EmptiesAStandardFolderAndRemovesASubfolderFromItsParent()
        Dim form = Start(Beispiel)
        form.ComboBox1.SelectedItem = "Outbox"
        Answer(DialogResult.Yes)
        ' On a standard folder this item empties the folder. On a subfolder it removes the folder
        ' from its parent and from the combo. The Inbox is left unchanged.
        form.MenuItem11.PerformClick()
        Assert.Equal(0, Anzahl(Konto().Outbox))

        form.ComboBox1.SelectedItem = "Drafts\Ideen"
        Answer(DialogResult.Yes)
        form.MenuItem11.PerformClick()
        Assert.Equal({"Mehr"}, Konto().Drafts.Folders.Cast(Of SmsMessageFolder)().Select(Function(f) f.Name))
        Assert.DoesNotContain("Drafts\Ideen", form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal(2, Anzahl(Konto().Inbox))
    End Sub

    <Fact>
    Sub Refresh_RebuildsTheFolderListAndShowsInbox()
        Dim form = Start(Beispiel)
        form.ComboBox1.SelectedItem = "Outbox"
        ' A folder added straight to the store does not appear until the refresh. The refresh also
        ' lists the Inbox again, even though Outbox was selected.
        Konto().Outbox.Folders.AddNew("Neu")
        form.MenuItem14.PerformClick()
        Assert.Contains("Outbox\Neu", form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal("Tom", form.ListView1.Items(0).Text)
    End Sub

    <Fact>
    Sub Help_NamesTheBackupFolderInTheActiveLanguage()
        Dim form = Start(Beispiel, "de-DE")
        Answer(DialogResult.OK)
        form.MenuItem12.PerformClick()
        Assert.Contains("in das Verzeichnis '" & Pfad & "Backup\'", Shown.Last())
    End Sub

    <Fact>
    Sub Info_ShowsNameAndVersion()
        Dim form = Start(Beispiel)
        Answer(DialogResult.OK)
        form.MenuItem8.PerformClick()
        Assert.Contains("SMS Backup (SP)" & vbCrLf & "Version 2.4", Shown.Last())
    End Sub

    <Fact>
    Sub EMailAndInternet_AskTheSystemAndKeepTheProgramRunning()
        Dim form = Start(Beispiel)
        ' No answers are queued, so a modal box from either item would block the test. The window
        ' must stay open.
        form.MenuItem9.PerformClick()
        form.MenuItem10.PerformClick()
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Sub TestItem_RemovesGesendeteObFromDeletedItems()
        Dim form = Start(Beispiel)
        form.MenuItem15.PerformClick()
        Assert.Equal({"Alt1", "Alt2", "Alt3"}, Konto().DeletedItems.Folders.Cast(Of SmsMessageFolder)().Select(Function(f) f.Name))
    End Sub

    <Fact>
    Sub Exit_ClosesTheWindow()
        Dim form = Start(Beispiel)
        form.MenuItem1.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub MessageDetails_ActivatingARowShowsItInForm2()
        Dim form = Start(Beispiel)
        ' Row 1 is Eva. Cancel answers the modal Form2. Form2 is no message box, so Tick records
        ' its controls' texts joined by |, here body, date, number and name.
        form.ListView1.Items(1).Selected = True
        Answer(DialogResult.Cancel)
        Raise(form.ListView1, "OnItemActivate", EventArgs.Empty)
        Assert.Equal("Guten Morgen|" & New Date(2026, 12, 2, 8, 0, 0, DateTimeKind.Utc).ToLocalTime().ToString() & "|030 456789|Eva", Shown.Last())
    End Sub

    <Fact>
    Sub Keyboard_UpOnTheFirstRowFocusesTheFolderCombo()
        Dim form = Start(Beispiel)
        form.ListView1.Focus()
        form.ListView1.Items(0).Selected = True
        ' Up on the first row must move focus to the combo. DoEvents handles pending window
        ' messages before ActiveControl is checked.
        Raise(form.ListView1, "OnKeyUp", New KeyEventArgs(Keys.Up))
        Application.DoEvents()
        Assert.Same(form.ComboBox1, form.ActiveControl)
    End Sub

    <Fact>
    Sub Layout_ColumnAndStatusFollowTheWindowSize()
        Dim form = Start(Beispiel)
        ' After the resize, column 1 must be the list's width less 95 and 12. Label1 must end 2 px
        ' above the client bottom and be 8 px narrower than the client area.
        form.Size = New Drawing.Size(400, 300)
        Assert.Equal(form.ListView1.Width - 95 - 12, form.ListView1.Columns(1).Width)
        Assert.Equal(form.ClientSize.Height - 2, form.Label1.Bottom)
        Assert.Equal(form.ClientSize.Width - 8, form.Label1.Width)
    End Sub

    <Fact>
    Sub DemoRows_ShowsThreeSamples()
        Dim form = Start(Beispiel)
        ' Demo is a module field that Start resets. With it set, demox lists three sample rows,
        ' not the store's messages.
        Demo = True
        form.demox()
        Assert.Equal({"Tom", "Eva", "Lena"}, form.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Sub UnreadOnly_ListsAndBacksUpOnlyUnreadMessages()
        Dim form = Start(Beispiel)
        ' With unr True only unread messages are listed, and Tom's is the only unread one in the
        ' Inbox. In this listing his line break shows as a space.
        unr = True
        form.smsx("Inbox")
        Assert.Equal("Hallo; Tom wie geht's?", form.ListView1.Items.Cast(Of ListViewItem)().Single().SubItems(3).Text)
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        form.MenuItem3.PerformClick()
        ' The backup uses the same filter: one Inbox line, and an empty file for Inbox\Work, whose
        ' only message is read.
        Assert.Single(File.ReadAllLines(Backup("SMS-Inbox.txt")))
        Assert.Empty(File.ReadAllLines(Backup("SMS-Inbox-Work.txt")))
    End Sub

End Class
