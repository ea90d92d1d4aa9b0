' Stand-in for the phone's Pocket Outlook message store: one store for the whole process, kept in
' a plain UTF-8 text file (path in SMS_STORE, default sms-store.txt beside the program), loaded at
' first use and written back after every change. One line a message, tab-separated: folder path
' (Inbox or Inbox\Work), read (0/1), received (UTC, yyyy-MM-ddTHH:mm:ssZ), sender name, sender
' number, recipients, body (a line break written as \n). A line with only a folder path is an
' empty folder. A missing file is an empty store.
Imports System.Globalization
Imports System.IO

Namespace InTheHand.WindowsMobile.PocketOutlook

    Friend Class Store
        Private Const Zeit As String = "yyyy-MM-dd'T'HH:mm:ss'Z'"
        Private Shared datei As String
        Private Shared wurzel As SmsMessageFolderCollection

        ' The root folders, loaded anew when the file named by SMS_STORE changes.
        Friend Shared Function Root() As SmsMessageFolderCollection
            Dim pfad = Environment.GetEnvironmentVariable("SMS_STORE")
            If String.IsNullOrEmpty(pfad) Then pfad = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sms-store.txt")
            If pfad <> datei Then Load(pfad)
            Return wurzel
        End Function

        Private Shared Sub Load(ByVal pfad As String)
            datei = pfad
            wurzel = New SmsMessageFolderCollection(Nothing)
            For Each name In {"Inbox", "Outbox", "SentItems", "DeletedItems", "Drafts"}
                wurzel.Create(name)
            Next
            If Not File.Exists(pfad) Then Return
            For Each zeile In File.ReadAllLines(pfad, Text.Encoding.UTF8)
                If zeile.Trim() = "" Then Continue For
                Dim teile = zeile.Split(ControlChars.Tab)
                Dim ordner = FolderOf(teile(0))
                If teile.Length = 1 Then Continue For
                ReDim Preserve teile(6)
                Dim sms As New SmsMessage()
                sms.ReadFlag = teile(1) = "1"
                If teile(2) <> "" Then sms.ReceivedUtc = DateTime.ParseExact(teile(2), Zeit, CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal)
                sms.From = New Recipient(If(teile(3), ""), If(teile(4), ""))
                For Each adresse In If(teile(5), "").Split(","c)
                    If adresse.Trim() <> "" Then sms.To.Add(New Recipient(adresse.Trim()))
                Next
                sms.Body = If(teile(6), "").Replace("\n", vbCrLf)
                sms.Folder = ordner
                ordner.Messages.Add(sms)
            Next
        End Sub

        ' Finds the folder of a path such as Inbox\Work, making the folders that are missing.
        Private Shared Function FolderOf(ByVal pfad As String) As SmsMessageFolder
            Dim ordner As SmsMessageFolder = Nothing
            Dim liste = wurzel
            For Each name In pfad.Split("\"c)
                ordner = If(liste(name), liste.Create(name))
                liste = ordner.Folders
            Next
            Return ordner
        End Function

        Friend Shared Sub Save()
            Dim zeilen As New List(Of String)
            Write(wurzel, zeilen)
            File.WriteAllLines(datei, zeilen)
        End Sub

        Private Shared Sub Write(ByVal liste As SmsMessageFolderCollection, ByVal zeilen As List(Of String))
            For Each ordner As SmsMessageFolder In liste
                If ordner.Messages.Count = 0 Then zeilen.Add(ordner.Path)
                For Each sms In ordner.Messages
                    zeilen.Add(String.Join(ControlChars.Tab, ordner.Path, If(sms.ReadFlag, "1", "0"),
                        sms.ReceivedUtc.ToString(Zeit, CultureInfo.InvariantCulture), sms.From.Name, sms.From.Address,
                        sms.To.ToString(), sms.Body.Replace(vbCrLf, "\n").Replace(vbLf, "\n")))
                Next
                Write(ordner.Folders, zeilen)
            Next
        End Sub
    End Class

End Namespace
