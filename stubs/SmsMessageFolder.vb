' Stand-in for the phone's Pocket Outlook message store: SMS folders and their collections. For
' Each walks a copy taken when the loop starts, so the loop may delete, move or remove.
Namespace InTheHand.WindowsMobile.PocketOutlook

    Public Class SmsMessageFolder
        Implements IEnumerable

        Friend ReadOnly Messages As New List(Of SmsMessage)
        Private ReadOnly eltern As SmsMessageFolder

        Friend Sub New(ByVal name As String, ByVal eltern As SmsMessageFolder)
            Me.Name = name
            Me.eltern = eltern
            Folders = New SmsMessageFolderCollection(Me)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Folders As SmsMessageFolderCollection

        Friend ReadOnly Property Path As String
            Get
                If eltern Is Nothing Then Return Name
                Return eltern.Path & "\" & Name
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Messages.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class SmsMessageFolderCollection
        Implements IEnumerable

        Private ReadOnly liste As New List(Of SmsMessageFolder)
        Private ReadOnly eltern As SmsMessageFolder

        Friend Sub New(ByVal eltern As SmsMessageFolder)
            Me.eltern = eltern
        End Sub

        ' The folder of that name, or Nothing.
        Default Public ReadOnly Property Item(ByVal name As String) As SmsMessageFolder
            Get
                Return liste.Find(Function(f) f.Name = name)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return liste.Count
            End Get
        End Property

        Friend Function Create(ByVal name As String) As SmsMessageFolder
            Dim ordner As New SmsMessageFolder(name, eltern)
            liste.Add(ordner)
            Return ordner
        End Function

        Public Function AddNew(ByVal name As String) As SmsMessageFolder
            If Item(name) IsNot Nothing Then Throw New ArgumentException("The folder '" & name & "' exists already.")
            AddNew = Create(name)
            Store.Save()
        End Function

        Public Sub Remove(ByVal folder As SmsMessageFolder)
            If liste.Remove(folder) Then Store.Save()
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            liste.RemoveAt(index)
            Store.Save()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return liste.ToArray().GetEnumerator()
        End Function
    End Class

End Namespace
