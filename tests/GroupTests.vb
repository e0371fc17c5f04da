''' <summary>Contact groups: the list (frmGroups) and a group's name and members (frmAddGroup).</summary>
Public Class GroupTests
    Inherits FormTest

    ''' <summary>
    ''' The record each group should leave in groups.dat: its name between "{~" and "~}", its
    ''' members tagged "name [&lt;]number[&gt;]" as NewSMS tags contacts, "[:]" between members, all
    ''' between "[%]" marks and ended by "[@]".
    ''' </summary>
    Const Work As String = "[%]{~Work~} Smith, Anna [<]0711000001[>][:]Doe, Adam [<]0713000003[>][%][@]"
    Const Home As String = "[%]{~Home~} Adams, Bob [<]0714000004[>][%][@]"

    ''' <summary>New Group, Insert Contact, the members checked, Done, the name, then Save.</summary>
    Sub MakeGroup(ByVal name As String, ByVal ParamArray members() As String)
        ' Call lets a member of a new, never shown frmGroups be used in a statement; the
        ' frmAddGroup it opens is then found with Shown.
        Call New frmGroups().MenuItem3.PerformClick()
        Dim frm As frmAddGroup = Shown(Of frmAddGroup)()
        frm.MenuItem4.PerformClick()
        For Each node As TreeNode In frm.TreeView1.Nodes
            ' Members are picked by display name, "Last, First", so a name not in the contacts is
            ' never checked.
            node.Checked = members.Contains(node.Text)
        Next
        ' MenuItem1 is clicked twice: first to end the pick (Done), then, once the name is typed,
        ' to save.
        frm.MenuItem1.PerformClick()
        frm.txtGrpName.Text = name
        frm.MenuItem1.PerformClick()
    End Sub

    <Fact>
    Public Sub NewGroupIsSavedAndListed()
        MakeGroup("Work", "Smith, Anna", "Doe, Adam")

        ' One group's record, and the single line end the file is written with.
        Assert.Equal(Work & vbLf, Read("groups.dat"))
        Dim groups As frmGroups = Shown(Of frmGroups)()
        Assert.Equal({"Work"}, Texts(groups.TreeView1.Nodes))
        Assert.Equal({"Smith, Anna", "Doe, Adam"}, Texts(groups.TreeView1.Nodes(0).Nodes))
    End Sub

    <Fact>
    Public Sub SecondGroupIsListedUnderItsName()
        MakeGroup("Work", "Smith, Anna", "Doe, Adam")
        MakeGroup("Home", "Adams, Bob")

        ' The second group's record follows the first on the same line, not on a new one.
        Assert.Equal(Work & Home & vbLf, Read("groups.dat"))
        Assert.Equal({"Work", "Home"}, Texts(Shown(Of frmGroups)().TreeView1.Nodes))
    End Sub

    <Fact>
    Public Sub EditReplacesTheRecord()
        Write("groups.dat", Work & Home & vbLf)
        ' An edit left by Back to Groups, then taken up again.
        Call New frmGroups().MenuItem4.PerformClick()
        Shown(Of frmAddGroup)().MenuItem3.PerformClick()
        Shown(Of frmGroups)().MenuItem4.PerformClick()
        Dim frm As frmAddGroup = Shown(Of frmAddGroup)()
        Assert.Equal("Work", frm.txtGrpName.Text)
        ' The editor shows each member's number between "<" and ">" in place of the "[<]" and
        ' "[>]" marks.
        Assert.Equal({"Smith, Anna <0711000001>", "Doe, Adam <0713000003>"}, Texts(frm.lstMembers.Nodes))

        frm.lstMembers.SelectedNode = frm.lstMembers.Nodes(1)
        ' A PictureBox has no PerformClick, so its protected OnClick is called through reflection
        ' to raise the same Click event.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.pctMinus, {EventArgs.Empty})
        frm.txtGrpName.Text = "Team"
        frm.MenuItem1.PerformClick()

        ' The edited group is written after the other records, under its new name and with only
        ' the members left.
        Assert.Equal(Home & "[%]{~Team~} Smith, Anna [<]0711000001[>][%][@]" & vbLf, Read("groups.dat"))
    End Sub

    <Fact>
    Public Sub DeletedGroupsNameCanBeUsedAgain()
        MakeGroup("Work", "Smith, Anna", "Doe, Adam")
        MakeGroup("Home", "Adams, Bob")
        Dim groups As frmGroups = Shown(Of frmGroups)()

        ' A member node is selected, yet the assertion below shows its whole group removed.
        groups.TreeView1.SelectedNode = groups.TreeView1.Nodes(0).Nodes(1)
        ' Answer is set up before the click because the message box is modal; its timer fires
        ' inside the box's own message loop.
        Answer("Yes")
        groups.MenuItem6.PerformClick()
        Assert.Equal(Home & vbLf, Read("groups.dat"))

        MakeGroup("Work", "Smith, Anna", "Doe, Adam")
        Assert.Equal(Home & Work & vbLf, Read("groups.dat"))

        groups = Shown(Of frmGroups)()
        Answer("Yes")
        ' MenuItem7 removes every group, leaving only the line end and an empty tree.
        groups.MenuItem7.PerformClick()
        Assert.Equal(vbLf, Read("groups.dat"))
        Assert.Equal(0, groups.TreeView1.Nodes.Count)
    End Sub

    <Fact>
    Public Sub ExistingNameAndEmptyFieldsAreRefused()
        MakeGroup("Work", "Smith, Anna", "Doe, Adam")

        Answer("OK")
        MakeGroup("Work", "Adams, Bob")
        Assert.Equal("Contact Group Name already exists. Please assign another.", Said)

        ' Said is cleared so that this check cannot pass on the text of the previous box.
        Said = ""
        Answer("OK")
        MakeGroup("", "Adams, Bob")
        Assert.Equal("Contact Group Name and Members should not be empty.", Said)

        Said = ""
        Answer("OK")
        ' No member names, so no node is checked.
        MakeGroup("Home")
        Assert.Equal("Contact Group Name and Members should not be empty.", Said)
        Assert.Equal(Work & vbLf, Read("groups.dat"))
    End Sub

    <Fact>
    Public Sub SearchFindsAContactByTheStartOfTheFirstName()
        Call New frmGroups().MenuItem3.PerformClick()
        Dim frm As frmAddGroup = Shown(Of frmAddGroup)()
        frm.MenuItem4.PerformClick()

        ' Lower-case "jo" shows that the search ignores case.
        frm.txtFind.Text = "jo"
        frm.btnGo.PerformClick()
        Assert.Equal({"Smith, Jo"}, Texts(frm.TreeView3.Nodes))

        frm.TreeView3.Nodes(0).Checked = True
        frm.MenuItem1.PerformClick()
        Assert.Equal({"Smith, Jo <0712000002>"}, Texts(frm.lstMembers.Nodes))
    End Sub
End Class
