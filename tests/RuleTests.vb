Imports System.IO
Imports InTheHand.WindowsMobile.PocketOutlook

''' <summary>
''' The rules that backup and restore rest on.
''' </summary>
Public Class RuleTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ende()
    End Sub

    <Fact>
    Sub Backup_OverwritesOrAppends_AndCountsNoSubfoldersAfterTheyAreGone()
        ' Two read Inbox messages and the empty subfolder Inbox\Alt.
        Dim form = Start("Inbox|1|2026-12-02T08:00:00Z|Eva|030||Guten Morgen" & vbLf & "Inbox|1|2026-12-03T08:00:00Z|Tom|040||Hallo" & vbLf & "Inbox\Alt")
        Answer(DialogResult.Yes, DialogResult.No, DialogResult.OK)
        form.MenuItem3.PerformClick()
        ' The subfolder is removed straight from the store before the next two backups.
        Konto().Inbox.Folders.Remove(Konto().Inbox.Folders("Alt"))
        For Each antwort In {DialogResult.No, DialogResult.Yes}
            ' The second answer picks the mode: No overwrites SMS-Inbox.txt with two lines, then
            ' Yes appends two more.
            Answer(DialogResult.Yes, antwort, DialogResult.OK)
            form.MenuItem3.PerformClick()
        Next
        ' The first field is the row index within one backup, so four lines read 0, 1, 0, 1. Both
        ' messages are read, so this field is not the read flag.
        Assert.Equal({"0", "1", "0", "1"}, File.ReadAllLines(Backup("SMS-Inbox.txt")).Select(Function(z) z.Split(";"c)(0)))
        ' Subfolder.txt is rewritten by each backup. With Alt gone, it holds only the count 0.
        Assert.Equal({"0"}, File.ReadAllLines(Backup("Subfolder.txt")))
    End Sub

    <Fact>
    Sub Restore_FillsEmptyFields_CutsSubfolderNames_AndLeavesDraftsInDrafts()
        ' The store is empty and the backup files are written by hand.
        Dim form = Start("")
        Dim datum = New Date(2026, 12, 1, 10, 15, 0).ToString()
        Directory.CreateDirectory(Backup(""))
        File.WriteAllLines(Backup("SMS-Inbox.txt"), {"0;;;" & datum & ";Ohne Absender;"})
        ' The count 2 comes first, then two parent-child names; the first name is longer than
        ' restore keeps.
        File.WriteAllLines(Backup("Subfolder.txt"), {"2", "Inbox-Ein sehr langer Ordner", "Drafts-Ideen"})
        File.WriteAllLines(Backup("SMS-Inbox-Ein sehr langer Ordner.txt"), {"0;Tom;0170;" & datum & ";Lang;0151"})
        File.WriteAllLines(Backup("SMS-Drafts-Ideen.txt"), {"0;Eva;030;" & datum & ";Idee;"})
        shareware.Share = False
        Answer(DialogResult.Yes)
        form.MenuItem13.PerformClick()

        Dim sms = Konto().Inbox.Cast(Of SmsMessage)().Single()
        ' An empty name, number and recipient list come back as unknow, 000 and 000.
        Assert.Equal({"unknow", "000", "000", "Ohne Absender"}, {sms.From.Name, sms.From.Address, sms.To.ToString(), sms.Body})
        ' Restore marks the message read even though its first field is 0.
        Assert.True(sms.Read)
        ' The subfolder name is cut to 12 characters, so Ein sehr langer Ordner becomes Ein sehr
        ' lan.
        Assert.Equal("Lang", Konto().Inbox.Folders("Ein sehr lan").Cast(Of SmsMessage)().Single().Body)
        ' Drafts\Ideen is created but stays empty, and its message lands in Drafts itself.
        Assert.Equal(0, Anzahl(Konto().Drafts.Folders("Ideen")))
        Assert.Equal("Idee", Konto().Drafts.Cast(Of SmsMessage)().Single().Body)
        Assert.Contains("Inbox\Ein sehr lan", form.ComboBox1.Items.Cast(Of String)())
    End Sub

End Class
