Imports System.Threading

''' <summary>The main list (frmMain): its start, preview, deletions, menus and sending.</summary>
Public Class MainListTests
    Inherits FormTest

    ''' <summary>
    ''' Whole hours off Today, so CStr gives the same text each time it is used; Past lies behind
    ''' now and Future and Later ahead, so only Past is due.
    ''' </summary>
    Shared ReadOnly Future As Date = Today.AddDays(2).AddHours(10), Later As Date = Future.AddHours(1), Past As Date = Today.AddDays(-2).AddHours(9)
    ''' <summary>
    ''' The group's members sit between its "[%]" marks, so Send Now and Sender reach each number
    ''' without reading groups.dat.
    ''' </summary>
    Const Bob As String = "Adams, Bob [<]0714000004[>]", Work As String = "[%]{~Work~} Smith, Jo [<]0712000002[>][:]Smith, Anna [<]0711000001[>][%]"
    Shared ReadOnly RecordA As String = CStr(Future) & "[~]" & Bob & "[:]" & Work & "[~]Hello[|]World[@]"
    Shared ReadOnly RecordB As String = CStr(Past) & "[~]Doe, Adam [<]0713000003[>][~]Old[@]"
    Shared ReadOnly RecordC As String = CStr(Later) & "[~]" & Bob & "[~]Later[@]"

    <Fact>
    Public Sub StartListsEachRecordAndPreviewsTheFirst()
        Write("sms.dat", RecordA & RecordB & vbLf)
        Dim frm As New frmMain

        Assert.Equal({CStr(Future), CStr(Past)}, Texts(frm.TreeView1.Nodes))
        ' Only the record whose time has passed gets image 1, the due mark.
        Assert.NotEqual(1, frm.TreeView1.Nodes(0).ImageIndex)
        Assert.Equal(1, frm.TreeView1.Nodes(1).ImageIndex)
        Assert.Same(frm.TreeView1.Nodes(0), frm.TreeView1.SelectedNode)
        ' The preview turns "[<]" and "[>]" into "<" and ">", shows a group by its name with
        ' "(group)", and turns "[|]" into a line break.
        Assert.Equal("To: Adams, Bob <0714000004>; Work (group)" & vbCrLf & vbCrLf & "Message: Hello" & vbCrLf & "World", frm.dispMsg.Text)
    End Sub

    <Fact>
    Public Sub PickingARecordShowsItsPreview()
        Write("sms.dat", RecordA & RecordB & vbLf)
        Dim frm As New frmMain
        frm.Show()

        frm.TreeView1.SelectedNode = frm.TreeView1.Nodes(1)

        Assert.Equal("To: Doe, Adam <0713000003>" & vbCrLf & vbCrLf & "Message: Old", frm.dispMsg.Text)

        ' xvfb-run's screen is wider than tall: on a resize the list ends where the preview starts.
        frm.Width += 10
        Assert.Equal(frm.dispMsg.Left, frm.TreeView1.Right)
    End Sub

    <Fact>
    Public Sub DeleteRecordAsksThenRewritesSmsDat()
        Write("sms.dat", RecordA & RecordB & RecordC & vbLf)
        Dim frm As New frmMain

        ' With "No" the list keeps all three records.
        Answer("No")
        frm.MenuItem14.PerformClick()
        Assert.Equal(3, frm.TreeView1.Nodes.Count)

        Answer("Yes")
        frm.MenuItem12.PerformClick()
        ' MenuItem12 removes just RecordB, the one record whose time has passed.
        Assert.Equal(RecordA & RecordC & vbLf, Read("sms.dat"))

        Answer("Yes")
        frm.MenuItem14.PerformClick()
        ' MenuItem14 removes the selected record, here the first, RecordA.
        Assert.Equal(RecordC & vbLf, Read("sms.dat"))

        Answer("Yes")
        frm.MenuItem13.PerformClick()
        Assert.Equal(vbLf, Read("sms.dat"))
        Assert.Equal(0, frm.TreeView1.Nodes.Count)
        ' With no record left, MenuItem4 (Edit) is disabled.
        Assert.False(frm.MenuItem4.Enabled)
    End Sub

    <Fact>
    Public Sub AboutShowsAndExitCloses()
        Dim frm As New frmMain

        Answer("OK")
        frm.MenuItem11.PerformClick()
        Assert.StartsWith("Sample SMS Scheduler", Said)

        frm.MenuItem1.PerformClick()
        Assert.True(frm.IsDisposed)
        ' Takes the quit message that Exit posted, which would end the next test's message box.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ContextMenuOffersEditDeleteAndSendOnlyForRecords()
        ' OnPopup is protected, so it is called through reflection to run what opening the menu
        ' would; the ContextMenu type is fetched by name from the Windows Forms assembly.
        Dim popup As Reflection.MethodInfo = GetType(Menu).Assembly.GetType("System.Windows.Forms.ContextMenu").GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim frm As New frmMain
        popup.Invoke(frm.cmenu, {EventArgs.Empty})
        ' On an empty list only New is enabled.
        Assert.Equal({True, False, False, False}, frm.cmenu.MenuItems.Cast(Of MenuItem)().Select(Function(item) item.Enabled))

        Write("sms.dat", RecordB & vbLf)
        frm = New frmMain
        popup.Invoke(frm.cmenu, {EventArgs.Empty})
        Assert.Equal({"&New...", "&Edit", "&Delete", "&Send Now"}, frm.cmenu.MenuItems.Cast(Of MenuItem)().Select(Function(item) item.Text))
        Assert.True(frm.cmenu.MenuItems.Cast(Of MenuItem)().All(Function(item) item.Enabled))

        ' Edit opens NewSMS on the selected record, the first one.
        frm.cmenu.MenuItems(1).PerformClick()
        Assert.Equal("Old", Shown(Of NewSMS)().txtMsg.Text)
    End Sub

    <Fact>
    Public Sub SendNowSendsToEveryNumberOfContactsAndGroups()
        Write("sms.dat", RecordA & vbLf)
        Dim frm As New frmMain

        Answer("OK")
        frm.MenuItem9.PerformClick()

        ' The numbers follow the recipients' order, Bob then the group's members; "[|]" becomes
        ' vbCrLf in the body, while Send itself separates with vbLf.
        Assert.Equal("To: 0714000004; 0712000002; 0711000001" & vbLf & "Hello" & vbCrLf & "World" & vbLf & vbLf, Read("outbox.txt"))
        Assert.Equal("Message sent.", Said)
    End Sub

    <Fact>
    Public Sub EachBackItemShowsANewListAndHidesItsForm()
        Dim frm As New frmMain
        frm.MenuItem7.PerformClick()
        Dim groups As frmGroups = Shown(Of frmGroups)()
        groups.MenuItem3.PerformClick()
        Dim add As frmAddGroup = Shown(Of frmAddGroup)()

        add.MenuItem3.PerformClick() ' Back to Groups
        add.MenuItem5.PerformClick() ' Back to Home
        groups.MenuItem1.PerformClick() ' Back
        frm.MenuItem3.PerformClick()
        Shown(Of NewSMS)().MenuItem3.PerformClick() ' Back to Home
        frm.MenuItem15.PerformClick()
        Shown(Of frmSMSVote)().MenuItem2.PerformClick() ' Back

        ' Four Back items each make a visible frmMain: Back to Home of frmAddGroup, Back of
        ' frmGroups, Back to Home of NewSMS and Back of frmSMSVote; the first frmMain was never
        ' shown.
        Assert.Equal(4, Application.OpenForms.OfType(Of frmMain)().Count(Function(f) f.Visible))
        ' Back to Groups made a new frmGroups, while the first one was hidden by its own Back.
        Assert.Equal(1, Application.OpenForms.OfType(Of frmGroups)().Count(Function(f) f.Visible))
        ' Those four lists and the one frmGroups; every other form opened here is hidden.
        Assert.Equal(5, Application.OpenForms.OfType(Of Form)().Count(Function(f) f.Visible))
    End Sub

    <Fact>
    Public Sub FirstStartSchedulesSenderOnce()
        ' An empty app.dat is a first start: the first frmMain writes the mark and the second
        ' finds it.
        Write("app.dat", "")
        Call New frmMain().Show()
        Assert.Equal("RunSender=1", Read("app.dat").Trim())
        Call New frmMain().Show()

        ' Waits for a scheduled start to have happened; Sender never ends by itself, so each one
        ' found is killed.
        Thread.Sleep(8000)
        Dim started As Process() = Senders()
        For Each sender As Process In started
            sender.Kill()
        Next
        Assert.Equal(1, started.Length)
    End Sub
End Class
