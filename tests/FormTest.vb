Imports System.Reflection

''' <summary>
''' Each test starts from the program's folder with an empty list, no groups, no outbox and nothing
''' kept from another test, and app.dat marked so that no Sender is started; the forms it opened
''' are closed after it.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    ' What the last message box that Answer answered said.
    Protected Said As String = ""

    Protected Sub New()
        Write("sms.dat", "")
        Write("groups.dat", "")
        Write("app.dat", "RunSender=1")
        File.Delete(Path.Combine(Folder, "outbox.txt"))
        GlobalVar.g_strSMS = ""
        GlobalVar.g_strGrp = ""
        GlobalVar.g_strName = ""
        GlobalVar.grp_Name = ""
    End Sub

    Protected Sub Write(ByVal name As String, ByVal text As String)
        File.WriteAllText(Path.Combine(Folder, name), text)
    End Sub

    Protected Function Read(ByVal name As String) As String
        Dim file As String = Path.Combine(Folder, name)
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>The form of that type that was opened last.</summary>
    Protected Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Protected Shared Function Texts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray()
    End Function

    ''' <summary>Clicks the button that reads button in the next message box.</summary>
    Protected Sub Answer(ByVal button As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                   If box Is Nothing Then Return
                                   timer.Dispose()
                                   Said = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                   box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>The Sender processes started from the program's folder, found by their command lines.</summary>
    Protected Function Senders() As Process()
        Return Process.GetProcesses().Where(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(Path.Combine(Folder, "Sender.exe"))).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
    End Sub
End Class
