Imports System.Threading

''' <summary>Sender.exe, which sends each record of sms.dat when its time comes.</summary>
Public Class SenderTests
    Inherits FormTest

    <Fact>
    Public Sub SendsOnlyWhatFallsDueWhileItRuns()
        Dim record As String = "{0}[~]Doe, Adam [<]{1}[>][:]Adams, Bob [<]0714[>][~]{2}[@]"
        Write("sms.dat", String.Format(record, CStr(Now.AddMinutes(-1)), "1", "Past") & String.Format(record, CStr(Now.AddSeconds(4)), "2", "Due[|]now") & String.Format(record, CStr(Now.AddHours(1)), "3", "Later") & vbLf)

        Dim sender As Process = Process.Start(Path.Combine(Folder, "Sender.exe"))
        Thread.Sleep(9000)
        sender.Kill()

        Assert.Equal("To: 2; 0714" & vbLf & "Due" & vbCrLf & "now" & vbLf & vbLf, Read("outbox.txt"))
    End Sub
End Class
