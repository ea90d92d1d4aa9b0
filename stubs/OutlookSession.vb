' Stand-in for the phone's Pocket Outlook message store: the session and the SMS account, both
' views on the one store of the process (see Store.vb).
Namespace InTheHand.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        Implements IDisposable

        Public ReadOnly Property SmsAccount As SmsAccount
            Get
                Return New SmsAccount()
            End Get
        End Property

        ''' <summary>
        ''' Dispose has an empty body in this stub, while the library's OutlookSession releases the
        ''' native Pocket Outlook session it holds.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SmsAccount
        Public ReadOnly Property Folders As SmsMessageFolderCollection
            Get
                Return Store.Root()
            End Get
        End Property

        Public ReadOnly Property Inbox As SmsMessageFolder
            Get
                Return Folders("Inbox")
            End Get
        End Property

        Public ReadOnly Property Outbox As SmsMessageFolder
            Get
                Return Folders("Outbox")
            End Get
        End Property

        Public ReadOnly Property SentItems As SmsMessageFolder
            Get
                Return Folders("SentItems")
            End Get
        End Property

        Public ReadOnly Property DeletedItems As SmsMessageFolder
            Get
                Return Folders("DeletedItems")
            End Get
        End Property

        Public ReadOnly Property Drafts As SmsMessageFolder
            Get
                Return Folders("Drafts")
            End Get
        End Property
    End Class

End Namespace
