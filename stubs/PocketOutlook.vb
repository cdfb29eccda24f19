' Stand-in for Microsoft.WindowsMobile.PocketOutlook, the phone's contact store, which cannot be
' had off the phone. The contacts live in the plain text file that the setting (environment
' variable) KEEPMYTONES_CONTACTS names: a contact a line, its FileAs, then a tab and its ringtone
' path when it has one. Each session reads the file anew; Contact.Update writes back to it.
Imports System.IO

Namespace Microsoft.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        Implements IDisposable

        Public ReadOnly Contacts As New ContactFolder()

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ContactFolder
        Public ReadOnly Items As New ContactCollection()
    End Class

    Public Class ContactCollection
        Implements IEnumerable(Of Contact), IDisposable

        Private ReadOnly list As New List(Of Contact)

        Friend Sub New()
            Dim lines() As String = File.ReadAllLines(Contact.StorePath)
            For i As Integer = 0 To lines.Length - 1
                If lines(i).Trim() <> "" Then list.Add(New Contact(i, lines(i)))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Contact) Implements IEnumerable(Of Contact).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Contact
        Private ReadOnly line As Integer
        Public ReadOnly FileAs As String
        Public RingTone As String

        Friend Shared ReadOnly Property StorePath As String
            Get
                Return Environment.GetEnvironmentVariable("KEEPMYTONES_CONTACTS")
            End Get
        End Property

        Friend Sub New(ByVal line As Integer, ByVal text As String)
            Me.line = line
            Dim fields() As String = text.Split(ControlChars.Tab)
            FileAs = fields(0)
            RingTone = If(fields.Length > 1, fields(1), "")
        End Sub

        ''' <summary>
        ''' Writes this contact's ringtone back to its line of the store.
        ''' </summary>
        Public Sub Update()
            Dim lines() As String = File.ReadAllLines(StorePath)
            lines(line) = FileAs & ControlChars.Tab & RingTone
            File.WriteAllLines(StorePath, lines)
        End Sub
    End Class

End Namespace
