' Stand-in for the phone's Pocket Outlook message store: an SMS, its sender and recipients. A new
' message is in no folder until Update saves it into Drafts.
Namespace InTheHand.WindowsMobile.PocketOutlook

    Public Enum MessageProperty
        DeliveryTime = &HE060040
    End Enum

    Public Class Recipient
        Public Sub New(ByVal address As String)
            Me.New("", address)
        End Sub

        Public Sub New(ByVal name As String, ByVal address As String)
            Me.Name = name
            Me.Address = address
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String
    End Class

    Public Class RecipientCollection
        Private ReadOnly liste As New List(Of Recipient)

        Public Sub Add(ByVal recipient As Recipient)
            liste.Add(recipient)
        End Sub

        ' The addresses, separated by ", ".
        Public Overrides Function ToString() As String
            Return String.Join(", ", liste.Select(Function(r) r.Address))
        End Function
    End Class

    Public Class SmsMessage
        Implements IDisposable

        Friend Folder As SmsMessageFolder
        Friend ReadFlag As Boolean
        ' MAPI keeps the delivery time in UTC.
        Friend ReceivedUtc As Date = DateTime.SpecifyKind(DateTime.UtcNow, DateTimeKind.Utc)

        Public Property From As New Recipient("", "")
        Public ReadOnly Property [To] As New RecipientCollection()
        Public Property Body As String = ""

        Public ReadOnly Property Received As Date
            Get
                Return ReceivedUtc.ToLocalTime()
            End Get
        End Property

        Public Property Read As Boolean
            Get
                Return ReadFlag
            End Get
            Set(ByVal value As Boolean)
                ReadFlag = value
                If Folder IsNot Nothing Then Store.Save()
            End Set
        End Property

        Public WriteOnly Property Properties(ByVal id As MessageProperty) As Object
            Set(ByVal value As Object)
                ' This stub ignores every id other than DeliveryTime, while the library writes the
                ' given MAPI property to the message.
                If id = MessageProperty.DeliveryTime Then ReceivedUtc = DateTime.SpecifyKind(CDate(value), DateTimeKind.Utc)
            End Set
        End Property

        ' Saves the message in place; a new one goes into Drafts.
        Public Sub Update()
            If Folder Is Nothing Then
                Folder = Store.Root()("Drafts")
                Folder.Messages.Add(Me)
            End If
            Store.Save()
        End Sub

        Public Sub MoveTo(ByVal destination As SmsMessageFolder)
            If destination Is Nothing Then Throw New ArgumentNullException(NameOf(destination))
            If Folder IsNot Nothing Then Folder.Messages.Remove(Me)
            Folder = destination
            Folder.Messages.Add(Me)
            Store.Save()
        End Sub

        Public Sub Delete()
            If Folder Is Nothing Then Return
            Folder.Messages.Remove(Me)
            Folder = Nothing
            Store.Save()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
