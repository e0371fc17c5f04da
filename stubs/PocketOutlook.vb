' Stand-in for the phone's contacts and SMS stack (InTheHand.WindowsMobile.PocketOutlook), which
' only the phone has. The contacts come from contacts.txt beside this assembly, "First;Last;Mobile"
' a line, and each message sent is appended to outbox.txt there.
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace InTheHand.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        ''' <summary>The phone's contacts, read from contacts.txt when the session is made.</summary>
        Public ReadOnly Property Contacts As New ContactFolder
    End Class

    Public Class ContactFolder
        Public ReadOnly Items As New ContactCollection

        Public Sub New()
            For Each strLine As String In File.ReadAllLines(StubFile("contacts.txt"))
                Dim arrayVal As String() = (strLine & ";;").Split(";"c)
                If strLine.Trim() <> "" Then Items.Add(New Contact With {.FirstName = arrayVal(0), .LastName = arrayVal(1), .MobileTelephoneNumber = arrayVal(2)})
            Next
        End Sub
    End Class

    Public Class Contact
        Public Property FirstName As String
        Public Property LastName As String
        Public Property MobileTelephoneNumber As String
    End Class

    Public Class ContactCollection
        Inherits List(Of Contact)

        Private tokens As String(), pos As Integer

        ''' <summary>
        ''' The contacts that the filter holds true for: [Lastname] or [Firstname] compared with
        ''' &gt;= or &lt;= to quoted text, joined by AND, OR and parentheses, case-insensitive.
        ''' </summary>
        Public Function Restrict(ByVal filter As String) As ContactCollection
            tokens = (From m As Match In Regex.Matches(filter, "\[\w+\]|""[^""]*""|>=|<=|[()]|\w+") Select m.Value).ToArray()
            pos = 0
            Dim found As New ContactCollection
            found.AddRange(Me.Where(ParseJoined("OR")))
            Return found
        End Function

        ''' <summary>Terms joined by word: OR joins what AND joins, and AND binds closer.</summary>
        Private Function ParseJoined(ByVal word As String) As Func(Of Contact, Boolean)
            Dim test As Func(Of Contact, Boolean) = If(word = "OR", ParseJoined("AND"), ParseTerm())
            Do While pos < tokens.Length AndAlso tokens(pos).ToUpper() = word
                pos += 1
                Dim left As Func(Of Contact, Boolean) = test, right As Func(Of Contact, Boolean) = If(word = "OR", ParseJoined("AND"), ParseTerm())
                test = Function(c) If(word = "OR", left(c) OrElse right(c), left(c) AndAlso right(c))
            Loop
            Return test
        End Function

        Private Function ParseTerm() As Func(Of Contact, Boolean)
            If tokens(pos) = "(" Then
                pos += 1
                Dim inner As Func(Of Contact, Boolean) = ParseJoined("OR")
                pos += 1 ' the closing ")"
                Return inner
            End If
            Dim field As String = tokens(pos).ToLower(), op As String = tokens(pos + 1), text As String = tokens(pos + 2).Trim(""""c)
            pos += 3
            Return Function(c)
                       Dim order As Integer = String.Compare(If(field = "[lastname]", c.LastName, c.FirstName), text, StringComparison.OrdinalIgnoreCase)
                       Return If(op = ">=", order >= 0, order <= 0)
                   End Function
        End Function
    End Class

    Public Class Recipient
        Public ReadOnly Address As String

        Public Sub New(ByVal address As String)
            Me.Address = address
        End Sub
    End Class

    Public Class SmsMessage
        Public ReadOnly [To] As New List(Of Recipient)
        Public Property Body As String

        ''' <summary>Appends the message, its addresses and its body, to outbox.txt.</summary>
        Public Sub Send()
            File.AppendAllText(StubFile("outbox.txt"), "To: " & String.Join("; ", [To].Select(Function(r) r.Address)) & vbLf & Body & vbLf & vbLf)
        End Sub
    End Class

    Module StubFiles
        Function StubFile(ByVal name As String) As String
            Return Path.Combine(Path.GetDirectoryName(GetType(StubFiles).Assembly.Location), name)
        End Function
    End Module

End Namespace
