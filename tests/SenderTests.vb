Imports System.Threading

''' <summary>Sender.exe, which sends each record of sms.dat when its time comes.</summary>
Public Class SenderTests
    Inherits FormTest

    <Fact>
    Public Sub SendsOnlyWhatFallsDueWhileItRuns()
        Dim record As Func(Of Date, String, String, String) = Function(time, number, text) CStr(time) & "[~][%]{~Work~} Doe, Adam [<]" & number & "[>][:]Adams, Bob [<]0714[>][%][~]" & text & "[@]"
        ' Sender only sends records falling between its start and a later look: the past record
        ' and the one an hour away stay unsent.
        Write("sms.dat", record(Now.AddMinutes(-1), "1", "Past") & record(Now.AddSeconds(6), "2", "Due[|]now") & record(Now.AddHours(1), "3", "Later") & vbLf)

        Dim sender As Process = Process.Start(Path.Combine(Folder, "Sender.exe"))
        Thread.Sleep(11000)
        sender.Kill()

        ' "[%]" is dropped and each number is taken from between "[<]" and "[>]"; "[|]" becomes
        ' vbCrLf.
        Assert.Equal("To: 2; 0714" & vbLf & "Due" & vbCrLf & "now" & vbLf & vbLf, Read("outbox.txt"))
    End Sub
End Class
