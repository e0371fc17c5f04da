''' <summary>Scheduling a new SMS and editing one (NewSMS), and the SMS vote (frmSMSVote).</summary>
Public Class NewSmsTests
    Inherits FormTest

    ''' <summary>
    ''' Whole hours off Today, so no fraction of a second is lost when CStr writes them and CDate
    ''' reads them back, as the edit test's date check needs.
    ''' </summary>
    Shared ReadOnly Future As Date = Today.AddDays(3).AddHours(8), Past As Date = Today.AddDays(-1).AddHours(8)
    Const Adam As String = "Doe, Adam [<]0713000003[>]", Work As String = "[%]{~Work~} Smith, Jo [<]0712000002[>][:]Smith, Anna [<]0711000001[>][%]"
    Shared ReadOnly RecordA As String = CStr(Past) & "[~]" & Adam & "[~]Old[@]"

    <Fact>
    Public Sub NewSmsToAContactAndAGroupIsAddedToTheList()
        Write("sms.dat", RecordA & vbLf)
        ' This Work has no "[@]", so one is added; the node tag NewSMS takes from the file is then
        ' exactly Work.
        Write("groups.dat", Work & "[@]" & vbLf)
        Call New frmMain().MenuItem3.PerformClick()
        Dim sms As NewSMS = Shown(Of NewSMS)()

        sms.dtSend.Value = Future
        For Each node As TreeNode In sms.lstTo.Nodes
            ' Groups are listed before contacts, so the saved recipients begin with Work.
            node.Checked = node.Text = "Work (group)" Or node.Text = "Adams, Bob"
        Next
        sms.txtMsg.Text = "Hello" & vbCrLf & "World"
        sms.MenuItem1.PerformClick()

        ' The new record follows RecordA on one line: "[:]" & Work & "[:]" & Bob's tag loses its
        ' leading "[:]" to Mid(strTo, 4), and "Work" in the node text comes from Mid(record, 6, 10
        ' - 6), "~}" starting at 10.
        Assert.Equal(RecordA & CStr(Future) & "[~]" & Work & "[:]Adams, Bob [<]0714000004[>][~]Hello[|]World[@]" & vbLf, Read("sms.dat"))
        Dim frm As frmMain = Shown(Of frmMain)()
        frm.TreeView1.SelectedNode = frm.TreeView1.Nodes(1)
        Assert.StartsWith("To: Work (group); Adams, Bob <0714000004>", frm.dispMsg.Text)
    End Sub

    <Fact>
    Public Sub EditReplacesTheRecordAndKeepsTheOthers()
        Dim recordB As String = CStr(Future) & "[~]" & Work & "[~]Meeting[|]at 9[@]"
        Write("sms.dat", RecordA & recordB & vbLf)
        Write("groups.dat", Work & "[@]" & vbLf)
        Call New frmMain().MenuItem4.PerformClick()
        Dim sms As NewSMS = Shown(Of NewSMS)()

        Assert.Equal(Past, sms.dtSend.Value)
        ' Only Adam's tag is in RecordA's recipients, so Work and its members stay unchecked.
        Assert.Equal({"Doe, Adam"}, sms.lstTo.Nodes.Cast(Of TreeNode)().Where(Function(node) node.Checked).Select(Function(node) node.Text))
        sms.txtMsg.Text = "New"
        sms.MenuItem1.PerformClick()

        ' The edited record goes after recordB, the other record kept in g_strSMS, with its send
        ' time unchanged.
        Assert.Equal(recordB & CStr(Past) & "[~]" & Adam & "[~]New[@]" & vbLf, Read("sms.dat"))
    End Sub

    <Fact>
    Public Sub EmptyRecipientsOrMessageAreRefused()
        Call New frmMain().MenuItem3.PerformClick()
        Dim sms As NewSMS = Shown(Of NewSMS)()
        ' With groups.dat empty the first node is a contact; the message is left empty.
        sms.lstTo.Nodes(0).Checked = True

        Answer("OK")
        sms.MenuItem1.PerformClick()

        Assert.Equal("Recipients and Message should not be empty.", Said)
        ' The refusal exits before sms.dat is opened for writing, and the form stays open.
        Assert.Equal("", Read("sms.dat"))
        Assert.True(sms.Visible)
    End Sub

    <Fact>
    Public Sub VoteIsSentToTheNumber()
        Call New frmMain().MenuItem15.PerformClick()
        Dim vote As frmSMSVote = Shown(Of frmSMSVote)()
        vote.txtNumber.Text = "80888"
        vote.txtVote.Text = "YES 3"

        Answer("OK")
        vote.MenuItem1.PerformClick()

        ' Send writes "To: ", the addresses, then the body, each followed by vbLf, with one more
        ' vbLf after the body.
        Assert.Equal("To: 80888" & vbLf & "YES 3" & vbLf & vbLf, Read("outbox.txt"))
        Assert.Equal("Message sent.", Said)
    End Sub

    <Fact>
    Public Sub EmptyVoteSendsNothing()
        Call New frmMain().MenuItem15.PerformClick()
        Dim vote As frmSMSVote = Shown(Of frmSMSVote)()
        vote.txtNumber.Text = "80888"

        Answer("OK")
        vote.MenuItem1.PerformClick()

        Assert.Equal("Number and Vote should not be empty.", Said)
        ' Read gives "" when outbox.txt does not exist, as FormTest deletes it, so nothing was
        ' sent.
        Assert.Equal("", Read("outbox.txt"))
    End Sub
End Class
