' Lists the SMS messages of one Pocket Outlook SMS folder in ListView1 and backs up every standard
' folder and its subfolders to semicolon-separated text files under Pfad & "Backup\". It also
' restores those files into new messages and folders, and deletes messages or whole folders. smsx
' is the central loader: it resolves a folder name, then either fills ListView1 with one row per
' message or deletes each message. backup writes whatever ListView1 holds, so each backup call
' must come right after the smsx call for the same folder. ComboBox1 entries look like
' "Parent\Sub", while the backup stores subfolders in Subfolder.txt as "Parent-Sub", and the
' restore reads that list to recreate each folder before filling it.
Imports InTheHand.WindowsMobile.PocketOutlook

Public Class Form1

    ' Set when smsx, backup or the Subfolder.txt write fails, so the backup does not report success.
    Private fehler As Boolean

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

    ''' <summary>
    ''' Sets the program values, then runs initsprache, which replaces the app value set here with a
    ''' variant name. It then shows and paints the form before the slower Outlook reads, fills the
    ''' folder combo, and lists the Inbox last so the list and combo text end on it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'app=programmname
        app = "SMS Backup" 
        exe = "SMS Backup.exe" 'exe name
        ver = "2.4" 'Version
        Share = True
       
        'Programm Initialisierung
        initsprache()
        Pfad = apath()

        Me.Show()
        Me.Refresh()
       
        ' ordnerx runs before smsx("Inbox"), so the combo text set inside smsx is the last one
        ' written and the window opens on the Inbox.
        ordnerx()
        smsx("Inbox")
        ShareReg()

    End Sub

    ''' <summary>
    ''' Fills ListView1 with three fixed sample rows in the same column layout that smsx uses. It
    ''' returns at once unless Demo is True.
    ''' </summary>
    Sub demox()
        'Demo Widerspruch
        If Demo = False Then Exit Sub

        'Loeschen der Listeer
        ListView1.Items.Clear()

        'Daten einfügen

        Dim strtext As String, strnummer As String, strdatum As String
        Dim vi
        Dim strname
        Dim eintrag As String
        For vi = 0 To 2
            If vi = 0 Then
                strname = "Tom"
                strnummer = "1234567890"
                strdatum = Now
                strtext = "Hi Tom..."
            End If
            If vi = 1 Then
                strname = "Eva"
                strnummer = "030 456789"
                strdatum = Now
                strtext = "Hi Tom..."
            End If
            If vi = 2 Then
                strname = "Lena"
                strnummer = "0987654321"
                strdatum = Now
                strtext = "Hi Tom..."
            End If

            Dim item As New ListViewItem
            ListView1.Items.Add(item)
            item.Text = strname
            item.SubItems.Add(strnummer)
            item.SubItems.Add(strdatum)
            item.SubItems.Add(strtext)
            item.SubItems.Add(eintrag)
            item.ImageIndex = 0
        Next


    End Sub

    ''' <summary>
    ''' readSprache is called first, and then vga, ppc and Sprache are tested. With vga the image
    ''' list switches to 32x32 icons, and app becomes the variant name depending on ppc. For Sprache
    ''' 0 the designer texts stay as they are; any other value sets English menu texts and English
    ''' headers for columns 1 to 4, while column 0 keeps its designer text.
    ''' </summary>
    Sub initsprache()
        'Sprache einstellen
        readSprache()

        'Bildschirmausflösung einstellen
        If vga = True Then
            ImageList1.ImageSize = New Size(32, 32)
        End If

        'Varianten Initialisierung
        If ppc = True Then
            app = "SMS Backup.Net"
        Else
            app = "SMS Backup (SP)"
        End If

        'Menü Deuteslich=0
        If Sprache = 0 Then Exit Sub

        'Menü in englisch
        MenuItem1.Text = "Exit"
        MenuItem2.Text = "Menu"
        MenuItem3.Text = "Backup"
        MenuItem13.Text = "Restore"
        MenuItem4.Text = "Delete"
        MenuItem5.Text = "Inbox"
        MenuItem6.Text = "All folders"
        MenuItem11.Text = "Actual folder"
        MenuItem12.Text = "Help"
        MenuItem14.Text = "Refresh"
        ListView1.Columns.Item(1).Text = "Number"
        ListView1.Columns.Item(2).Text = "Date"
        ListView1.Columns.Item(3).Text = "Body"
        ListView1.Columns.Item(4).Text = "To"

    End Sub

    ''' <summary>
    ''' Column 1 takes the remaining width: with the designer sizes, 168 - 95 - 12 = 61. Label1 is
    ''' kept 2 pixels above the bottom of the form's client area, below its menu and title.
    ''' </summary>
    Sub display() Handles MyBase.Resize
        ListView1.Columns(1).Width = ListView1.Width - ListView1.Columns(0).Width - 12
        Label1.Width = Me.ClientSize.Width - 8
        Label1.Top = Me.ClientSize.Height - Label1.Height - 2

    End Sub

    ''' <summary>
    ''' Clears the combo and refills it from six parent collections in a fixed order: top-level
    ''' folders, then subfolders of Drafts, DeletedItems, SentItems, Outbox and Inbox. Each ordnery
    ''' call selects the last item added so far, so the final selection is the last Inbox subfolder,
    ''' or an earlier entry if Inbox has none.
    ''' </summary>
    Sub ordnerx()

        'Ordnerliste leeren
        ComboBox1.Items.Clear()

        ordnery(0)
        ordnery(1)
        ordnery(2)
        ordnery(3)
        ordnery(4)
        ordnery(5)

    End Sub

    ''' <summary>
    ''' Adds the subfolder names of one parent collection to the combo. index picks the parent: 0
    ''' for the account's top-level Folders, then 1 Drafts, 2 DeletedItems, 3 SentItems, 4 Outbox
    ''' and 5 Inbox. With On Error Resume Next, a collection that cannot be read simply adds
    ''' nothing.
    ''' </summary>
    Sub ordnery(ByVal index)
        'Ordner lesen und Darstellen

        On Error Resume Next

        Dim objFolders As Object
        Dim strBez As Object
        ' Each call opens its own session and disposes it at the end, so no Outlook object
        ' outlives the call.
        Dim oOutlook As New OutlookSession
        Dim oFolder As SmsMessageFolder
        Dim objName

        'Hauptordner
        If index = 0 Then objFolders = oOutlook.SMSAccount.Folders 'Tools>Options>Notifications>anzeigen
        If index = 1 Then objFolders = oOutlook.SMSAccount.Drafts.Folders
        If index = 2 Then objFolders = oOutlook.SMSAccount.DeletedItems.Folders
        If index = 3 Then objFolders = oOutlook.SMSAccount.SentItems.Folders
        If index = 4 Then objFolders = oOutlook.SMSAccount.Outbox.Folders
        If index = 5 Then objFolders = oOutlook.SMSAccount.Inbox.Folders

        ' The prefix is the parent's German or English name followed by a backslash, giving
        ' entries such as "Inbox\Work". smsx and MenuItem11_Click_1 later split these at the
        ' backslash, and they accept both the German and the English parent names. Top-level
        ' folders get no prefix.
        If Sprache = 0 Then
            If index = 0 Then strBez = "" 'Postausgang, Posteingang...
            If index = 1 Then strBez = "Entwürfe\"
            If index = 2 Then strBez = "Gelöschte Objekte\"
            If index = 3 Then strBez = "Gesendete Objekte\"
            If index = 4 Then strBez = "Postausgang\"
            If index = 5 Then strBez = "Posteingang\"
        Else
            If index = 0 Then strBez = "" 'Postausgang, Posteingang...
            If index = 1 Then strBez = "Drafts\"
            If index = 2 Then strBez = "DeletedItems\"
            If index = 3 Then strBez = "SentItems\"
            If index = 4 Then strBez = "Outbox\"
            If index = 5 Then strBez = "Inbox\"
        End If

        For Each oFolder In objFolders

            objName = oFolder.Name
            ComboBox1.Items.Add(strBez & objName)

        Next

        ' Setting SelectedIndex raises ComboBox1_SelectedIndexChanged, which reloads the list only
        ' while Power is True. With an empty combo the value is -1, which clears the selection.
        ComboBox1.SelectedIndex = ComboBox1.Items.Count - 1
        oOutlook.Dispose()

    End Sub

    ''' <summary>
    ''' Resolves ordner to a folder object and, for each message, either deletes it (del True) or
    ''' adds a row of sender name, number, received date, body and recipients. ordner may be a
    ''' standard name in English or German, a top-level folder name, or "Parent\Sub". box 0 to 5
    ''' picks the parent for a bare subfolder name as top level, Inbox, Outbox, Drafts, DeletedItems
    ''' or SentItems; this order differs from the index order of ordnery and restore.
    ''' </summary>
    Sub smsx(ByVal ordner As String, Optional ByVal del As Boolean = False, Optional ByVal box As Integer = -1)
        'SMS Ordner anzeigen
        'SMSAccount.Folders.Item auch SMSAccount.Folders("Inbox\Eigene Ordner") nach Tools>Optionen>Meldungen>Anzeigen

        On Error Resume Next

        'Maus ändern
        Power = False
        ' Power stays False until the end, so the combo's change handler ignores the combo text
        ' changes made while this runs.
        mouse(11)

        'Ordner einstellen
        ComboBox1.Text = ordner
        Dim gelesen As Object, smstxt As String, smsdatum As String

        'leere Liste
        ListView1.Items.Clear()

        Dim objFolder As Object, i
        Dim oOutlook As New OutlookSession
        Dim sp1 As Object
        Dim smsempfaenger As String
        Dim smsname As String
        Dim smsnummer As String

        'SmsAccount.Folders.Item auch SmsAccount.Folders("Inbox\Eigene Ordner")

        If ordner = "Inbox" Then objFolder = oOutlook.SmsAccount.Inbox
        If ordner = "Outbox" Then objFolder = oOutlook.SmsAccount.Outbox
        If ordner = "SentItems" Then objFolder = oOutlook.SmsAccount.SentItems
        If ordner = "DeletedItems" Then objFolder = oOutlook.SmsAccount.DeletedItems
        If ordner = "Drafts" Then objFolder = oOutlook.SmsAccount.Drafts
        If ordner = "Posteingang" Then objFolder = oOutlook.SmsAccount.Inbox
        If ordner = "Postausgang" Then objFolder = oOutlook.SmsAccount.Outbox
        If ordner = "Gesendete Objekte" Then objFolder = oOutlook.SmsAccount.SentItems
        If ordner = "Gelöschte Objekte" Then objFolder = oOutlook.SmsAccount.DeletedItems
        If ordner = "Entwürfe" Then objFolder = oOutlook.SmsAccount.Drafts

        'Pfad
        ' A top-level folder other than the five standard ones is listed in the combo without a prefix.
        If objFolder Is Nothing And box = -1 Then objFolder = oOutlook.SmsAccount.Folders(ordner)
        ' A box value overrides any folder found by name. For example, box 1 with ordner "Work"
        ' reads Inbox.Folders("Work").
        If box = 0 Then objFolder = oOutlook.SmsAccount.Folders(ordner)
        If box = 1 Then objFolder = oOutlook.SmsAccount.Inbox.Folders(ordner)
        If box = 2 Then objFolder = oOutlook.SmsAccount.Outbox.Folders(ordner)
        If box = 3 Then objFolder = oOutlook.SmsAccount.Drafts.Folders(ordner)
        If box = 4 Then objFolder = oOutlook.SmsAccount.DeletedItems.Folders(ordner)
        If box = 5 Then objFolder = oOutlook.SmsAccount.SentItems.Folders(ordner)

        ' For "Inbox\Work", sp1 is 6, so hauptordner is "Inbox" and unterordner is "Work". The
        ' subfolder part is cut to at most 12 characters. An empty parent, as in "\X", uses the
        ' top-level Folders.
        sp1 = InStr(ordner, "\")
        If sp1 > 0 Then
            'untergeordnert
            Dim hauptordner As String, unterordner As String
            hauptordner = Mid(ordner, 1, sp1 - 1)
            unterordner = Mid(ordner, sp1 + 1, 12)
            If hauptordner = "" Then objFolder = oOutlook.SmsAccount.Folders(unterordner)

            If hauptordner = "Inbox" Or hauptordner = "Posteingang" Then objFolder = oOutlook.SmsAccount.Inbox.Folders(unterordner)
            If hauptordner = "Outbox" Or hauptordner = "Postausgang" Then objFolder = oOutlook.SmsAccount.Outbox.Folders(unterordner)
            If hauptordner = "Drafts" Or hauptordner = "Entwürfe" Then objFolder = oOutlook.SmsAccount.Drafts.Folders(unterordner)
            If hauptordner = "DeletedItems" Or hauptordner = "Gelöschte Objekte" Then objFolder = oOutlook.SmsAccount.DeletedItems.Folders(unterordner)
            If hauptordner = "SentItems" Or hauptordner = "Gesendete Objekte" Then objFolder = oOutlook.SmsAccount.SentItems.Folders(unterordner)

        End If

        Me.Refresh()

        Dim item As ListViewItem, dat As String, vi As Integer

        ' The list was cleared before the folder lookup. If no folder was resolved, the list
        ' therefore stays empty, and a following backup writes an empty file or appends nothing.
        For Each MOSmsmessage As SmsMessage In objFolder
            'Zähler
            If del = True Then
                'für Löschen
                i = MOSmsmessage.Read
                ' In delete mode the message is removed and only counted; no row is added, so the
                ' list stays empty.
                MOSmsmessage.Delete()
                vi = vi + 1
            Else
                ' When unr is True, only messages whose Read flag is False are listed and counted,
                ' and line breaks in their bodies become spaces here. backup applies the same
                ' replacement to every row before writing.
                If unr = True Then
                    'nur ungelesen
                    gelesen = MOSmsmessage.Read
                    If gelesen = False Then

                        vi = vi + 1
                        'Anzeigen
                        smsname = MOSmsmessage.From.Name.ToString()
                        smsnummer = MOSmsmessage.From.Address.ToString()
                        ' Rebuilds the received time from its parts, which drops any fraction of a
                        ' second. Convert.ToDateTime and ToString then format it in the current
                        ' culture; restore parses it back with CDate under the same culture.
                        dat = DateSerial(MOSmsmessage.Received.Year, MOSmsmessage.Received.Month, MOSmsmessage.Received.Day) & " " & TimeSerial(MOSmsmessage.Received.Hour, MOSmsmessage.Received.Minute, MOSmsmessage.Received.Second)
                        smsdatum = Convert.ToDateTime(dat).ToString()
                        smstxt = MOSmsmessage.Body.ToString()
                        smsempfaenger = MOSmsmessage.To.ToString()

                        'smstxt ersetzung
                        smstxt = Replace(smstxt, vbCrLf, " ")

                        item = New ListViewItem
                        ListView1.Items.Add(item)
                        item.Text = smsname
                        item.SubItems.Add(smsnummer)
                        item.SubItems.Add(smsdatum)
                        item.SubItems.Add(smstxt)
                        item.SubItems.Add(smsempfaenger)
                        item.ImageIndex = 0
                    End If
                Else
                    vi = vi + 1
                    'alle Felder anzeigen
                    smsname = MOSmsmessage.From.Name.ToString()
                    smsnummer = MOSmsmessage.From.Address.ToString()
                    dat = DateSerial(MOSmsmessage.Received.Year, MOSmsmessage.Received.Month, MOSmsmessage.Received.Day) & " " & TimeSerial(MOSmsmessage.Received.Hour, MOSmsmessage.Received.Minute, MOSmsmessage.Received.Second)
                    smsdatum = Convert.ToDateTime(dat).ToString()

                    smstxt = MOSmsmessage.Body.ToString()
                    smsempfaenger = MOSmsmessage.To.ToString()

                    item = New ListViewItem
                    ListView1.Items.Add(item)
                    item.Text = smsname
                    item.SubItems.Add(smsnummer)
                    item.SubItems.Add(smsdatum)
                    item.SubItems.Add(smstxt)
                    item.SubItems.Add(smsempfaenger)
                    item.ImageIndex = 0

                End If

            End If


            'Progress Bar
            If Sprache = 0 Then Label1.Text = "Lesen: " & vi
            ' The label shows the running count of processed messages, in German for Sprache 0 and
            ' in English for 1.
            If Sprache = 1 Then Label1.Text = "Read: " & vi
            Label1.Refresh()

            MOSmsmessage.Dispose()
        Next
        If del = True Then Label1.Text = ""
        ' Errors skipped by On Error Resume Next anywhere in this call set fehler. Only
        ' MenuItem3_Click resets fehler and reads it, so during a backup a failed folder read
        ' marks the whole backup as failed.
        If Err.Number <> 0 Then fehler = True

        'Variable freigeben
        objFolder = Nothing
        oOutlook.Dispose()

        'Maus ändern
        Power = True
        ' Restoring Power re-enables the combo handler; smsx ends with Power True even when it was
        ' False before the call.
        mouse(0)

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Programm beenden
        Me.Close()

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then for append or overwrite, which anh passes to every backup
    ''' file. It then backs up the four standard folders, every subfolder of the five parents, the
    ''' subfolder list and finally the Inbox. Each backup reads the rows that the smsx call just
    ''' before it put in ListView1. File names always use the English parent names, such as
    ''' "SMS-SentItems.txt" and "SMS-Inbox-Work.txt".
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Alle SMS aus allen Ordnern sichern

        On Error Resume Next

        'Ein Sicherheitsabfrage
        Dim var
        Dim u
        If Sprache = 0 Then var = MsgBox("Wollen Sie alle SMS in allen Ordnern und Unterordnern jetzt sichern?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sichern...")
        If Sprache = 1 Then var = MsgBox("Would you like to save all SMS in all folders and subfolders now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Backup...")
        If var = MsgBoxResult.No Then Exit Sub

        If Sprache = 0 Then var = MsgBox("Wollen Sie die Daten an die vorhandene Sicherung anhängen? (ja=anhängen  nein=überschreiben)", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Anhängen...")
        If Sprache = 1 Then var = MsgBox("Would you like to attach the data on an exist backup? (yes=attach    no=overwrite)", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Attach...")
        If var = MsgBoxResult.Cancel Then Exit Sub

        'anhängen
        If var = MsgBoxResult.Yes Then anh = True
        'überschreiben
        If var = MsgBoxResult.No Then anh = False
        ' fehler is cleared here so that only errors from this run decide between the failure and
        ' success message.
        fehler = False


        'Sichern von anderen Orndnern

        '-----------oder ohne Unterordner-----------------------------
        Dim i

        'Backupordner anlegen
        IO.Directory.CreateDirectory(Pfad & "Backup")

        'SMS lesen (grösser Oddner zuerst, kleine Ordner zuletzt)
        smsx("Outbox")
        backup("Outbox") 'Alle SMS

        smsx("SentItems")
        backup("SentItems")

        smsx("DeletedItems")
        backup("DeletedItems")

        smsx("Drafts")
        backup("Drafts")

        'Liste der Unterordner + Funktion zum Backup
        'Einen Unterordner lesen und die Daten sichern

        Dim oOutlook As OutlookSession
        oOutlook = New OutlookSession
        Dim iSave
        Dim objFolders
        Dim oFolder As SmsMessageFolder
        Dim objName
        i = 0
        ' Slot 0 stays unused and names start at index 1, so subfolder.Length - 1 is the number of
        ' subfolders found.
        ReDim subfolder(0)

        ' Posteingang Array auslesen------------------
        objFolders = oOutlook.SmsAccount.Folders
        If oOutlook.SmsAccount.Inbox.Folders.Count > 0 Then
            objFolders = oOutlook.SmsAccount.Inbox.Folders
            For Each oFolder In objFolders

                ' The trimmed name is used both for the lookup by smsx with box 1 and for the file
                ' name "SMS-Inbox-<name>.txt". The entry "Inbox-<name>" is what the restore splits
                ' at its first "-".
                objName = oFolder.Name.Trim
                smsx(objName, False, 1)
                backup("Inbox-" & objName)
                i = i + 1
                ReDim Preserve subfolder(i)
                subfolder(i) = "Inbox-" & objName

            Next
        End If

        ' Postausgang Array auslesen------------------
        If oOutlook.SmsAccount.Outbox.Folders.Count > 0 Then
            objFolders = oOutlook.SmsAccount.Outbox.Folders
            For Each oFolder In objFolders

                objName = oFolder.Name.Trim
                smsx(objName, False, 2)
                backup("Outbox-" & objName)
                i = i + 1
                ReDim Preserve subfolder(i)
                subfolder(i) = "Outbox-" & objName

            Next
        End If

        ' Entwürfe Array auslesen-----------------------
        If oOutlook.SmsAccount.Drafts.Folders.Count > 0 Then
            objFolders = oOutlook.SmsAccount.Drafts.Folders
            For Each oFolder In objFolders

                objName = oFolder.Name.Trim
                smsx(objName, False, 3)
                backup("Drafts-" & objName)
                i = i + 1
                ReDim Preserve subfolder(i)
                subfolder(i) = "Drafts-" & objName

            Next
        End If

        ' Gelöschte Objekte Array auslesen-----------------------
        If oOutlook.SmsAccount.DeletedItems.Folders.Count > 0 Then
            objFolders = oOutlook.SmsAccount.DeletedItems.Folders
            For Each oFolder In objFolders

                objName = oFolder.Name.Trim
                smsx(objName, False, 4)
                backup("DeletedItems-" & objName)
                i = i + 1
                ReDim Preserve subfolder(i)
                subfolder(i) = "DeletedItems-" & objName

            Next
        End If

        ' Gesendete Objekte Array auslesen-----------------------
        If oOutlook.SmsAccount.SentItems.Folders.Count > 0 Then
            objFolders = oOutlook.SmsAccount.SentItems.Folders
            For Each oFolder In objFolders

                objName = oFolder.Name.Trim
                smsx(objName, False, 5)
                backup("SentItems-" & objName)
                i = i + 1
                ReDim Preserve subfolder(i)
                subfolder(i) = "SentItems-" & objName

            Next
        End If
        oOutlook.Dispose()

        'Unterordner sichern Liste Sichern Subfolder
        If anh = False Or subfolder.Length > 0 Then
            Dim iSave2
            Dim strFolderList As String = Pfad & "Backup\Subfolder.txt"
            ' Subfolder.txt is opened with append set to False, so it is rewritten on every
            ' backup, even in append mode. The first line holds the count, for example 2 when
            ' entries sit at indices 1 and 2, and one "Parent-Name" line follows per subfolder,
            ' which is the layout MenuItem13_Click reads.
            Dim oWriteFile As IO.StreamWriter = New System.IO.StreamWriter(strFolderList, False, System.Text.Encoding.Default)
            iSave = subfolder.Length - 1
            oWriteFile.WriteLine(iSave)
            For iSave2 = 1 To iSave
                oWriteFile.WriteLine(subfolder(iSave2))
            Next
            oWriteFile.Flush()
            oWriteFile.Close()
        End If
        If Err.Number <> 0 Then fehler = True


        smsx("Inbox")
        backup("Inbox") 'Alle SMS hinten als letztes, damit nach dem lesen die Inbox temp geleert wird

        ' A failed read or write ends with this message, without the success message and sound.
        If fehler Then
            If Sprache = 0 Then MsgBox("Die Sicherung ist fehlgeschlagen: nicht alle SMS wurden im Verzeichnis '" & Pfad & "Backup\' gespeichert.", MsgBoxStyle.Critical, "Sichern...")
            If Sprache = 1 Then MsgBox("The backup failed: not all SMS were saved in the directory '" & Pfad & "Backup\'.", MsgBoxStyle.Critical, "Backup...")
            Exit Sub
        End If

        If Sprache = 0 Then
            u = "Sie finden die Backupdaten aller Ordner im Verzeichnis '" & Pfad & "Backup\', z.B. 'SMS-Inbox.txt'. Kopieren Sie die Dateien auf Ihren Desktop PC "
            u = u & "und öffnen Sie diese mit einem Texteditor oder mit MS Excel."
        Else
            u = "You find the backup files form all folders in the directory '" & Pfad & "Backup\', e.g. 'SMS-Inbox.txt'. Copy this files to your desktop pc "
            u = u & "and open it with a text editor or MS Excel."
        End If

        ' Sound and summary message come only on the success path, after all folders and the list
        ' were written without a recorded error.
        Dim ton As New Sound
        ton.Play("\windows\alarm1.wav")

        MsgBox(u, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Writes every ListView1 row to "Backup\SMS-&lt;ordner&gt;.txt", appending when anh is True
    ''' and overwriting otherwise, using the system default encoding. Pfad is read again through
    ''' apath on every call. The rows must already be loaded by smsx for the same folder.
    ''' </summary>
    Sub backup(ByVal ordner)
        'SMS lesen + sichern
        'In MOSmsmessage Format Unterodner="Inbox-Eigene Ordner"

        On Error Resume Next

        Me.Refresh()
        'Pfad holen
        Pfad = apath()

        'Maus ändern
        Power = False
        mouse(11)

        Dim i

        'Schreiben
        Dim strfile = Pfad & "Backup\SMS-" & ordner & ".txt"
        ' In append mode each run numbers its rows from 0 again, so one file can hold repeated row
        ' numbers. restore reads the first field but does not use it.
        Dim oWriteFile As IO.StreamWriter = New System.IO.StreamWriter(strfile, anh, System.Text.Encoding.Default)

        Dim strZeile As String = ""

        Dim iCount As Object = ListView1.Items.Count

        'Körper
        For i = 0 To iCount - 1
            Dim strName As String = ListView1.Items(i).Text
            Dim strNummer As String = ListView1.Items(i).SubItems(1).Text
            Dim strDatum As String = ListView1.Items(i).SubItems(2).Text
            Dim strText As String = ListView1.Items(i).SubItems(3).Text
            Dim strEmpfaenger As String = ListView1.Items(i).SubItems(4).Text

            strText = Replace(strText, vbCrLf, " ")
            strName = Replace(strName, ";", ",")
            strNummer = Replace(strNummer, ";", ",")
            strDatum = Replace(strDatum, ";", ",")
            strText = Replace(strText, ";", ",")

            ' A row with name "Eva", number "456" and body "a;b" becomes
            ' "0;Eva;456;<date>;a,b;<recipients>". Replacing semicolons keeps the first five
            ' fields at fixed positions for restore's Split.
            strZeile = i & ";" & strName & ";" & strNummer & ";" & strDatum & ";" & strText & ";" & strEmpfaenger
            oWriteFile.WriteLine(strZeile)

            'Progress Bar
            Label1.Text = "Backup: " & (i + 1)
            Label1.Refresh()

        Next
        oWriteFile.Flush()
        oWriteFile.Close()
        If Err.Number <> 0 Then fehler = True

        'Maus ändern
        Power = True
        mouse(0)
    End Sub

    ''' <summary>
    ''' Asks first, then deletes every message in the Inbox through smsx in delete mode. A second
    ''' smsx call lists the now empty Inbox. This handler has no On Error Resume Next.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        'Posteingang löchen

        Dim var
        Dim ton As Sound

        'Warung
        If Sprache = 0 Then var = MsgBox("Wollen Sie den gesamten SMS Posteingang löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Löschen...")
        If Sprache = 1 Then var = MsgBox("Would you like to delete the SMS in folder 'Inbox'?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete...")
        'Keine
        If var = MsgBoxResult.No Then Exit Sub

        'löschen
        Me.Refresh()
        smsx("Inbox", True)

        'Display aktualisieren
        smsx("Inbox")

        'eingabe
        ton = New Sound
        ton.Play("\windows\alarm1.wav")

    End Sub


    ''' <summary>
    ''' Copies name, number, date and body of the first selected row into data(1) to data(4) before
    ''' opening Form2 modally. The recipient column is not copied.
    ''' </summary>
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        'Nachricht 2x anklicken

        On Error Resume Next

        Dim i
        i = ListView1.SelectedIndices.Item(0)
        data(1) = ListView1.Items(i).Text 'Name
        data(2) = ListView1.Items(i).SubItems(1).Text 'Nummer
        data(3) = ListView1.Items(i).SubItems(2).Text 'Datum
        data(4) = ListView1.Items(i).SubItems(3).Text 'Text

        Dim dlg As New Form2
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Deletes all messages in the five standard folders, with progress 0, 10, 20, 30 and 40%. It
    ''' then removes the subfolders of Inbox, Outbox, SentItems and Drafts in three passes and the
    ''' DeletedItems subfolders in repeated passes. Last it removes two folders named by
    ''' 12-character strings, the same cut length used elsewhere. It ends by reloading the combo and
    ''' showing the Inbox.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'Alle Eintraeg löschen

        On Error Resume Next

        'Fehlermeldung
        Dim var
        If Sprache = 0 Then var = MsgBox("Wollen Sie ALLE! SMS in allen Standard- und Unterordnern löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Löschen...")
        If Sprache = 1 Then var = MsgBox("Would you like to delete all! SMS folder and subfolder?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete...")
        If var = MsgBoxResult.No Then Exit Sub

        Me.Refresh()

        'Maus ändern
        Power = False
        mouse(11)

        'Vorbereitung
        Dim i
        Dim mld As Object = "Löschen: "
        If Sprache = 1 Then mld = "Delete: " 'Side Info

        'Alle Ordner Löschen
        Dim strTXT1 As String

        For i = 0 To 4
            If i = 0 Then strTXT1 = "Inbox"
            If i = 1 Then strTXT1 = "Outbox"
            If i = 2 Then strTXT1 = "SentItems"
            If i = 3 Then strTXT1 = "DeletedItems"
            If i = 4 Then strTXT1 = "Drafts"
            smsx(strTXT1, True)
            Label1.Text = mld & i * 10 & "%"
            Label1.Refresh()
        Next

        'Ordner
        mouse(11)

        Dim iAnzahl1 As Object = 0
        Dim oOutlook As New OutlookSession
        Dim i4
        Dim iSave
        Dim objFolders
        Dim oFolder As SmsMessageFolder
        Dim objName
        Dim i2


        ' Each pass removes folders by an index that grows by one per enumerated folder while
        ' folders are being removed, and the pass runs three times so folders left after one pass
        ' are tried again. The progress after the passes is CInt(50 + i2 * 50 / 3), that is 67, 83
        ' and 100%.
        For i2 = 1 To 3
            ' Posteingang Array auslesen------------------
            iAnzahl1 = 0
            objFolders = oOutlook.SmsAccount.Inbox.Folders
            For Each oFolder In objFolders

                objName = oFolder.Name
                oOutlook.SmsAccount.Inbox.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
                iAnzahl1 = iAnzahl1 + 1

            Next

            ' Postausgang Array auslesen------------------
            iAnzahl1 = 0
            objFolders = oOutlook.SmsAccount.Outbox.Folders
            For Each oFolder In objFolders
                objName = oFolder.Name
                oOutlook.SmsAccount.Outbox.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
                iAnzahl1 = iAnzahl1 + 1

            Next

            ' Gesendete Objekte Array auslesen-----------------------
            iAnzahl1 = 0
            objFolders = oOutlook.SmsAccount.SentItems.Folders
            For Each oFolder In objFolders
                objName = oFolder.Name
                oOutlook.SmsAccount.SentItems.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
                iAnzahl1 = iAnzahl1 + 1

            Next

            ' Entwürfe Array auslesen-----------------------
            iAnzahl1 = 0
            objFolders = oOutlook.SmsAccount.Drafts.Folders
            For Each oFolder In objFolders
                objName = oFolder.Name
                oOutlook.SmsAccount.Drafts.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
                iAnzahl1 = iAnzahl1 + 1

            Next

            'Progress Bar
            Label1.Text = mld & CInt(50 + ((i2 * 50) / 3)) & "%"
            Label1.Refresh()

        Next

        ' Gelöschte Objekte Array auslesen-----------------------
        iAnzahl1 = 0
        objFolders = oOutlook.SmsAccount.DeletedItems.Folders
        For Each oFolder In objFolders
            objName = oFolder.Name
            oOutlook.SmsAccount.DeletedItems.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
            iAnzahl1 = iAnzahl1 + 1

        Next

        'Sicher alle Ordner in den gelöschten Objekten löschen
        iSave = iAnzahl1
        ' The DeletedItems pass is repeated iSave times, where iSave is the number of folders
        ' enumerated in the first pass, and each pass restarts the index at 0.
        For i4 = 1 To iSave
            iAnzahl1 = 0
            For Each oFolder In objFolders
                objName = oFolder.Name
                oOutlook.SmsAccount.DeletedItems.Folders.RemoveAt(iAnzahl1) 'Outlook Bug
                iAnzahl1 = iAnzahl1 + 1
            Next
        Next

        'SMSAccount.Folders.Item auch SMSAccount.Folders("Inbox\Eigene Ordner")
        strTXT1 = "Gesendete Ob"
        ' Both removals run under On Error Resume Next, so a folder that does not exist is simply
        ' skipped.
        Dim item = oOutlook.SmsAccount.SentItems.Folders(strTXT1)
        oOutlook.SmsAccount.SentItems.Folders.Remove(item)

        strTXT1 = "Gelöschte Ob"
        Dim item2 = oOutlook.SmsAccount.DeletedItems.Folders(strTXT1)
        oOutlook.SmsAccount.DeletedItems.Folders.Remove(item2)

        Label1.Text = mld & "100%"
        Label1.Refresh()
        oOutlook.Dispose()

        'Ordner anzeigen
        ordnerx()

        smsx("Inbox")

        'Maus ändern
        mouse(0)

        'Sound modul
        Dim ton As New Sound
        ton.Play("\windows\alarm1.wav")
        Power = True

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        'Info-Programm
        ProgrammInfo()

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        'eMail aufrufen
        mailTorvirel()

    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        'Internet seite anzeigen
        wwwTorvirel()

    End Sub

    ''' <summary>
    ''' Has no Handles clause; MenuItem11.Click is handled by MenuItem11_Click_1. It shows the names
    ''' of the Inbox subfolders joined without a separator.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oOutlook As New OutlookSession
        Dim objFolders As Object
        Dim folder As SmsMessageFolder
        Dim strText

        objFolders = oOutlook.SmsAccount.Inbox.Folders

        For Each folder In objFolders

            strText = strText & folder.Name

        Next
        MsgBox(strText)

    End Sub

    ''' <summary>
    ''' Has no Handles clause. It saves a message with fixed body, sender and recipient, moves it to
    ''' the Inbox and marks it read.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Access Outlook services
        Dim oOutlook As New OutlookSession

        ' Create a new message and set values.
        Dim newSms As New SmsMessage()
        newSms.Body = "Hallo"
        newSms.From = New Recipient("Lena", "789")
        newSms.To.Add(New Recipient("Eva", "456"))

        newSms.Update()

        ' Verschiebe die SMS in den Posteingang
        Dim inbox As Object = oOutlook.SmsAccount.Inbox

        newSms.MoveTo(inbox)

        newSms.Read = True
        newSms.Update()

    End Sub

    ''' <summary>
    ''' Restore runs only when shareware.Share is False; otherwise ShareReg is called instead. It
    ''' first refills the five standard folders from their files, with 10 to 50% progress, and then
    ''' recreates each subfolder from Subfolder.txt and refills it from its file.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        'Alles Unterordner aus den Backup dateien wiederherstellen

        On Error Resume Next

        'Warnung
        If shareware.Share = True Then
            ShareReg()
            Exit Sub
        End If

        Dim s As String, vi As Object, src As String, ton As Sound
        Dim pos As Object

        'Sicherheitsabfrage
        Dim var
        If Sprache = 0 Then var = MsgBox("Wollen alle Standard- und Unterordner aus den Backupdateien wiederherstellen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Wiederherstellen...")
        If Sprache = 1 Then var = MsgBox("Would you like to restore all SMS folders and subfolders?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Restore...")
        If var = MsgBoxResult.No Then Exit Sub

        'NEu Zurückspielen
        Me.Refresh()

        'Maus ändern
        Power = False
        mouse(11)

        'Vorbereitung
        Dim mld As Object = "Wiederherstellen: "
        If Sprache = 1 Then mld = "Restore: " 'Side Info
        'Haupteinträge wiederherstellen
        For vi = 1 To 5
            'Statusanzeige
            Label1.Text = mld & (vi * 10) & "%"
            Label1.Refresh()

            'Sicherungsdateien
            If vi = 1 Then s = Pfad & "Backup\SMS-Inbox.txt"
            If vi = 2 Then s = Pfad & "Backup\SMS-Outbox.txt"
            If vi = 3 Then s = Pfad & "Backup\SMS-DeletedItems.txt"
            If vi = 4 Then s = Pfad & "Backup\SMS-SentItems.txt"
            If vi = 5 Then s = Pfad & "Backup\SMS-Drafts.txt"

            'Zurückspielen
            If IO.File.Exists(s) Then restore(vi, s)
        Next

        'SMS lesen----------------------
        'Zuerst anlegen

        ''SMS in den Unterordnern der Hauptordner zurueckspielen
        src = Pfad & "Backup\Subfolder.txt"
        ' Without a subfolder list the restore ends after the standard folders. smsx("Inbox")
        ' shows the result and sets Power back to True.
        If Not IO.File.Exists(src) Then mouse(0) : Label1.Text = "100%" : smsx("Inbox") : Exit Sub

        'Alle Unterordner anlegen
        Dim oOutlook As New OutlookSession
        Dim iSave As Object

        'Ordnerliste lesen
        Dim oReadFile As IO.StreamReader = New System.IO.StreamReader(src, System.Text.Encoding.Default)
        Dim strtext As String
        Dim str_haupt, str_name

        'Ordner anlegen
        iSave = CInt(oReadFile.ReadLine)

        ' Each entry is split at its first "-". For "Inbox-Work", pos is 7, str_haupt is "Inbox"
        ' and str_name is "Work", with at most 12 characters. The folder is created before its
        ' messages are restored into it.
        For vi = 1 To iSave
            strtext = oReadFile.ReadLine
            pos = InStr(strtext, "-") + 1
            str_haupt = Mid(strtext, 1, pos - 2)

            str_name = Mid(strtext, pos, 12)

            If str_haupt = "" Then oOutlook.SmsAccount.Folders.AddNew(str_name)
            If str_haupt = "Inbox" Then oOutlook.SmsAccount.Inbox.Folders.AddNew(str_name)
            If str_haupt = "Outbox" Then oOutlook.SmsAccount.Outbox.Folders.AddNew(str_name)
            If str_haupt = "DeletedItems" Then oOutlook.SmsAccount.DeletedItems.Folders.AddNew(str_name)
            If str_haupt = "SentItems" Then oOutlook.SmsAccount.SentItems.Folders.AddNew(str_name)
            If str_haupt = "Drafts" Then oOutlook.SmsAccount.Drafts.Folders.AddNew(str_name)

            ' The file name uses the full entry, such as "SMS-Inbox-Work.txt", matching backup's
            ' naming. The folder itself uses the name cut to 12 characters, and restore looks it
            ' up with that same cut name.
            s = Pfad & "Backup\SMS-" & strtext & ".txt"

            'Backup-Datei auslesen
            If str_haupt = "" Then restore(9, s, str_name)
            If str_haupt = "Inbox" Then restore(10, s, str_name)
            If str_haupt = "Outbox" Then restore(11, s, str_name)
            If str_haupt = "DeletedItems" Then restore(12, s, str_name)
            If str_haupt = "SentItems" Then restore(13, s, str_name)
            If str_haupt = "Drafts" Then restore(14, s, str_name)


            'Progress Bar
            Label1.Text = mld & CInt(50 + ((vi * 50) / iSave)) & "%"
            Label1.Refresh()

        Next
        Label1.Text = mld & "100%"
        Label1.Refresh()
        oReadFile.Close()

        oOutlook.Dispose()
        mouse(0)

        'Inbox aktualisieren
        ordnerx()
        Power = True

        smsx("Inbox")
        ton = New Sound
        ton.Play("\windows\alarm1.wav")
        mouse(0)

    End Sub

    ''' <summary>
    ''' Reads backup lines, creates one read message per line and moves it into the target chosen by
    ''' i: 1 to 5 are the standard folders and 9 to 14 the subfolder named by folder under a parent.
    ''' Reading stops at the first empty line or at the end of the file, because ReadLine returns
    ''' Nothing there, and Nothing equals "" in a VB string comparison.
    ''' </summary>
    Sub restore(ByVal i As Integer, ByVal datei As String, Optional ByVal folder As String = "")

        On Error Resume Next

        'Daten auslesen
        Dim item As Object

        'Outlook initialisieren
        Dim oOutlook As New OutlookSession

        'Datei lesen--------------------------------
        If IO.File.Exists(datei) Then
            Dim oReadFile As IO.StreamReader = New System.IO.StreamReader(datei, System.Text.Encoding.Default)
            Dim strtext As String, strname As String, strsms As String
            Dim strnummer As String
            Dim strID As String, strempfaenger As String
            Dim dat As Date

            Do
                strtext = oReadFile.ReadLine

                If strtext <> "" Then
                    'Splitten der Daten
                    ' Fields are id;name;number;date;body;to, in the order backup writes them.
                    ' Backup turned semicolons in name, number, date and body into commas, so
                    ' restored text shows commas where semicolons were.
                    Dim Posten As String() = strtext.Split(";")

                    'Daten lesen
                    strID = Posten(0)
                    strname = Posten(1)
                    strnummer = Posten(2)
                    ' CDate parses with the current culture, the same one smsx used to format the
                    ' date before backup wrote it.
                    dat = CDate(Posten(3))
                    strsms = Posten(4)
                    strempfaenger = Posten(5)

                    'Zeit umrechnen, die Outbox ist 2 Uhr versetzt angelegt worden
                    'Abfrage, ob die eigene Zonenzeit eine Winterzeit ist, sollte dies der Fall sein
                    'muss gerechnet werden. Liegt dieses Datum außerhalb der Sommerzeit, bzw Winterzeit
                    'so ist es der letztstmögliche Termin der Änderung.
                    '-Datum in Winterzeit aktualisieren
                    Dim datum As Date
                    ' Subtracts the whole hours of the current UTC offset, taken at the present
                    ' moment rather than at the message's date, and one more hour when daylight
                    ' saving is not in effect now. With an offset of +1 hour outside daylight
                    ' saving, 14:00 becomes 12:00. Minutes of an offset such as +5:30 are dropped,
                    ' so only 5 hours are subtracted there.
                    datum = DateAdd(DateInterval.Hour, TimeZone.CurrentTimeZone.GetUtcOffset(Now).Hours * -1, dat)
                    If TimeZone.CurrentTimeZone.IsDaylightSavingTime(Now) = False Then datum = DateAdd(DateInterval.Hour, -1, datum)

                    'Prüfung auf leere Einträge
                    If strempfaenger = "" Then strempfaenger = "000" '+
                    If strname = "" Then strname = "unknow" 'SMS Absender leer
                    If strnummer = "" Then strnummer = "000" 'SMS Rufnummer leer

                    ' Create a new message and set values.
                    Dim newSms As New SmsMessage()

                    newSms.To.Add(New Recipient(strempfaenger))
                    newSms.Properties(MessageProperty.DeliveryTime) = datum
                    newSms.Body = strsms
                    newSms.From = New Recipient(strname, strnummer)
                    newSms.Update()
                    newSms.Read = True

                    'In den Posteingang den entsprechenden Ordner einfügen
                    If i = 0 Then item = oOutlook.SmsAccount
                    If i = 1 Then item = oOutlook.SmsAccount.Inbox
                    If i = 2 Then item = oOutlook.SmsAccount.Outbox
                    If i = 3 Then item = oOutlook.SmsAccount.DeletedItems
                    If i = 4 Then item = oOutlook.SmsAccount.SentItems
                    If i = 5 Then item = oOutlook.SmsAccount.Drafts

                    'Alle SMS kopieren
                    If i = 9 Then item = oOutlook.SmsAccount.Folders(folder)
                    If i = 10 Then item = oOutlook.SmsAccount.Inbox.Folders(folder)
                    If i = 11 Then item = oOutlook.SmsAccount.Outbox.Folders(folder)
                    If i = 12 Then item = oOutlook.SmsAccount.DeletedItems.Folders(folder)
                    If i = 13 Then item = oOutlook.SmsAccount.SentItems.Folders(folder)
                    If i = 14 Then item = oOutlook.SmsAccount.Drafts.Folders(folder)

                    ' Drafts targets (5 and 14) are not moved, so those messages stay where Update
                    ' saved them. All other targets are moved, saved again and marked read.
                    If i = 5 Or i = 14 Then
                        'Drafts werden nicht verschoben
                    Else
                        'verschieben
                        newSms.MoveTo(item)
                        newSms.Update()
                        newSms.Read = True 'Posteingang  Lesen
                    End If
                    newSms.Dispose()

                End If

            Loop Until strtext = ""

            oReadFile.Close()

        End If

        oOutlook.Dispose()

    End Sub

    ''' <summary>
    ''' Has no Handles clause; MenuItem14.Click is handled by MenuItem14_Click_1. It creates an
    ''' Inbox subfolder with a fixed name.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Ordner anlegen--------------------------------------

        'Outlook initialisieren
        Dim oOutlook As New OutlookSession
        Dim item As Object

        'Neuen Ordner anlegen
        item = oOutlook.SmsAccount.Inbox.Folders.AddNew("123")

    End Sub


    ''' <summary>
    ''' Skips the reload while smsx or another long operation holds Power at False. This avoids a
    ''' nested smsx when the combo changes during a load.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        'Ordner anwählen
        If Power = False Then Exit Sub

        smsx(ComboBox1.Text, False) 'Anzeigen

    End Sub

    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        'Focus im ComboBox1 einstellen, wenn im Menü ListView (oben) auf Pfeil oben gedrückt wurde
        On Error Resume Next

        ' Pressing Up on the first row moves focus to the folder combo. With nothing selected,
        ' Item(0) throws and the line is skipped.
        If e.KeyCode = Keys.Up And ListView1.SelectedIndices.Item(0) <= 0 Then ComboBox1.Focus()

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' For a "Parent\Sub" entry, removes the subfolder from its parent's Folders collection; the
    ''' name is cut to 12 characters, as in smsx. Any other entry keeps the folder and deletes all
    ''' its messages through smsx in delete mode. Both cases then reload the combo and show the
    ''' Inbox.
    ''' </summary>
    Private Sub MenuItem11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        'aktuelle Ordner löschen

        On Error Resume Next

        Dim strordner As String = ComboBox1.Text

        'Nur dieser Ordner löschen
        Dim var
        If Sprache = 0 Then var = MsgBox("Möchten Sie diesen Ordner '" & strordner & _
        "' bzw. alle SMS in diesem Ordner löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ordner löschen...")
        If Sprache = 1 Then var = MsgBox("Would you like to delete this folder or all SMS in this folder '" _
        & strordner & "' ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete folder...")
        If var = MsgBoxResult.No Then Exit Sub


        'Ordner löschen----------------------------------------------------------
        Dim smsordner As SmsMessageFolder
        Dim oOutlook As New OutlookSession
        Dim sp1 = InStr(strordner, "\")

        'Info Sp HauptOrdner löschen
        If sp1 > 0 Then
            'untergeordnert löschen
            Dim hauptordner As String, unterordner As String
            hauptordner = Mid(strordner, 1, sp1 - 1)
            unterordner = Mid(strordner, sp1 + 1, 12)

            Dim eltern As Object
            If hauptordner = "Inbox" Or hauptordner = "Posteingang" Then eltern = oOutlook.SmsAccount.Inbox.Folders
            If hauptordner = "Outbox" Or hauptordner = "Postausgang" Then eltern = oOutlook.SmsAccount.Outbox.Folders
            If hauptordner = "Drafts" Or hauptordner = "Entwürfe" Then eltern = oOutlook.SmsAccount.Drafts.Folders
            If hauptordner = "DeletedItems" Or hauptordner = "Gelöschte Objekte" Then eltern = oOutlook.SmsAccount.DeletedItems.Folders
            If hauptordner = "SentItems" Or hauptordner = "Gesendete Objekte" Then eltern = oOutlook.SmsAccount.SentItems.Folders
            ' An unknown parent name leaves eltern unset, and On Error Resume Next then skips the
            ' lookup and the removal.
            smsordner = eltern(unterordner)
            eltern.Remove(smsordner)

        Else
            'Einzelordner löschen
            Select Case strordner
                Case "Inbox", "Posteingang"
                    smsordner = oOutlook.SmsAccount.Inbox
                Case "Outbox", "Postausgang"
                    smsordner = oOutlook.SmsAccount.Outbox
                Case "Drafts", "Entwürfe"
                    smsordner = oOutlook.SmsAccount.Drafts
                Case "DeletedItems", "Gelöschte Objekte"
                    smsordner = oOutlook.SmsAccount.DeletedItems
                Case "SentItems", "Gesendete Objekte"
                    smsordner = oOutlook.SmsAccount.SentItems
            End Select

            smsx(strordner, True)

            'Anzeige aktualisieren
            smsx(strordner)
        End If

        oOutlook.Dispose()

        ordnerx()

        smsx("Inbox")

    End Sub

    ''' <summary>
    ''' Builds the help text with the current backup path. It is shown through MsgBoxB when ppc is
    ''' True and through MsgBox otherwise.
    ''' </summary>
    Private Sub MenuItem12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        'Help-program

        Dim s, titel, n As Object
        n = vbCrLf

        If Sprache = 0 Then
            titel = "Hilfe..."
            s = "Sicherung:" & n
            s = s & "Das Programm sichert alle SMS in allen Ordnern und Unterordnern in das Verzeichnis '" & Pfad & "Backup\' "
            s = s & "Sie können angeben, ob die vorhanden Sicherungen überschrieben oder angehängt werden sollen. " & n & n
            s = s & "Wiederherstellen: " & n
            s = s & "Hierbei werden aus den vorhanden Sicherungen aus dem Verzeichnis '" & Pfad & "Backup\'  alle SMS und Unterordner wiederhergestellt. "
            s = s & "Das können Sie auch auf einem 2. Gerät machen, indem Sie das Programm auf dem 2. Gerät installieren und das Verzeichnis 'Backup' mit allen Dateien "
            s = s & "auf das Zielgerät in den '<Installationsordner>\Backup' kopieren. " & n & n
            s = s & "Löschen: " & n
            s = s & "Löschen Sie 'nur' den Posteingang, alle SMS und Ordner oder den aktuellen Ordner. " & n & n
            s = s & "Der Autor dieses Programms ist nicht verantwortlich für Datenverlust auf Ihrem System, für versehentliche Löschung von Daten oder "
            s = s & "missbräuchliche Benutzung des Programms. "
        Else
            s = "Backup:" & n
            s = s & "The program saves all SMS in all folders and subdirectories into the folder '" & Pfad & "Backup\' "
            s = s & "You can specify, wether the existing Backups shall be overwritten or attched. " & n & n
            s = s & "Restore: " & n
            s = s & "At this all existing Backups from the folder '" & Pfad & "Backup\' and all SMS and sub folders will be restored. "
            s = s & "This you can do also on a second device, while you install the program on the second device and copy the folder 'Backup' with all files "
            s = s & " to the target device into the '<Installation folder>\Backup'. " & n & n
            s = s & "Deleting: " & n
            s = s & "Delete 'only' the Inbox, all SMS and folders or the actual folder. " & n & n
            s = s & "The Author of this program ist not liable for loss of data on your system, accidental deletion of data or "
            s = s & "misusage of this program. "
            titel = "Help..."
        End If

        If ppc = True Then
            MsgBoxB(s, MsgBoxStyle.Question, titel)
        Else
            MsgBox(s, MsgBoxStyle.Question, titel)
        End If

    End Sub

    ''' <summary>
    ''' Forces a garbage collection before reloading the folder list and the Inbox.
    ''' </summary>
    Private Sub MenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        'Memory freimachen
        GC.Collect()
        ordnerx()

        'Posteingang anzeigen
        smsx("Inbox")

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

    End Sub

    ''' <summary>
    ''' Removes the DeletedItems subfolder with this fixed 12-character name. Unlike the other
    ''' handlers, it has no On Error Resume Next.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click

        Dim oOutlook As New OutlookSession
        'SMSAccount.Folders.Item auch SMSAccount.Folders("Inbox\Eigene Ordner")
        Dim strTXT1 As String = "Gesendete Ob"
        Dim item As SmsMessageFolder = oOutlook.SmsAccount.DeletedItems.Folders(strTXT1)
        oOutlook.SmsAccount.DeletedItems.Folders.Remove(item)
        oOutlook.Dispose()

    End Sub
End Class
