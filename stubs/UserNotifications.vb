' Stand-in for the phone's run-at-time service, which only the phone has: RunApplication starts
' the program at path, with args, when that time comes.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

Public Class UserNotifications
    Public Shared Sub RunApplication(ByVal path As String, ByVal args As String, ByVal time As DateTime)
        Dim waiter As New Thread(Sub()
                                     Thread.Sleep(CInt(Math.Max(0, (time - Now).TotalMilliseconds)))
                                     Process.Start(path.Replace("\"c, IO.Path.DirectorySeparatorChar), args)
                                 End Sub)
        waiter.Start()
    End Sub
End Class
