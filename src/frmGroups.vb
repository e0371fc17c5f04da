' Shows the contact groups stored in groups.dat as a tree, one top-level node per group and one
' child per member. Each group node keeps its whole stored record in Tag, and each member node has
' an empty Tag. The constructor sets GlobalVar.AppPath before getList reads the file, then
' selectNode selects the first group so edit and delete have a node to work on. New and edit hand
' off to frmAddGroup through the GlobalVar group fields, the other records and the name list.
' Delete rewrites groups.dat from the remaining nodes' Tags.
Imports System.IO

Public Class frmGroups
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Holds the directory of the running assembly, where groups.dat is read and written, so it
        ' must be set before getList runs.
        GlobalVar.AppPath = Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)
        getList()
        selectNode()
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Empties the shared name and members so that nothing set by an earlier edit carries into
        ' a new group.
        GlobalVar.grp_Name = ""
        GlobalVar.grp_Members = ""
        Dim objfrm As New frmAddGroup
        objfrm.Show()
        Me.Hide()
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim objfrm As New frmMain
        objfrm.Show()
        Me.Hide()
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim objfrm As frmAddGroup
        Dim strRecord As String
        ' A member node has an empty Tag, so its group record is taken from the parent; either way
        ' strRecord is the whole stored record.
        If TreeView1.SelectedNode.Tag = "" Then
            strRecord = TreeView1.SelectedNode.Parent.Tag
        Else
            strRecord = TreeView1.SelectedNode.Tag
        End If
        Dim i As Short
        Dim intPos As Short = InStr(strRecord, "~}")
        ' The name comes after a five-character lead and before "~}": with "~}" at position 12,
        ' Mid takes 6 characters, positions 6 to 11.
        GlobalVar.grp_Name = Mid(strRecord, 6, intPos - 6)
        ' Members start three characters after "~}", so the two marker characters and the one
        ' after them are skipped.
        GlobalVar.grp_Members = Mid(strRecord, intPos + 3)
        ' Gathers every other group's record, each followed by "[@]", so the group being edited is
        ' left out. A visit left by Back must not leave its records behind.
        GlobalVar.g_strGrp = ""
        For i = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Tag <> "" And _
                TreeView1.Nodes(i).Tag <> strRecord Then
                GlobalVar.g_strGrp = GlobalVar.g_strGrp & TreeView1.Nodes(i).Tag & "[@]"
            End If
        Next
        ' Takes this group's name, whole, out of the ";"-joined name list.
        GlobalVar.g_strName = Replace(GlobalVar.g_strName & ";", ";" & GlobalVar.grp_Name & ";", ";").TrimEnd(";"c)
        objfrm = New frmAddGroup
        objfrm.Show()
        Me.Hide()
    End Sub
    Private Sub MenuItem2_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Popup
        ' Edit and delete read TreeView1.SelectedNode, so they stay disabled while the tree is
        ' empty.
        If TreeView1.Nodes.Count > 0 Then
            MenuItem4.Enabled = True
            MenuItem5.Enabled = True
            MenuItem6.Enabled = True
            MenuItem7.Enabled = True
        Else
            MenuItem4.Enabled = False
            MenuItem5.Enabled = False
            MenuItem6.Enabled = False
            MenuItem7.Enabled = False
        End If
    End Sub
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim intLoop As Integer
        Dim strValue As String
        If MsgBox("Are you sure you want to delete this group?", MsgBoxStyle.YesNo, _
            "Confirmation:") = MsgBoxResult.Yes Then
            ' Selecting a member node deletes its whole group, whose name is cut from the list by
            ' node Text: ";A;B" minus B becomes ";A;B;", then ";A;", then ";A".
            If TreeView1.SelectedNode.Tag = "" Then
                GlobalVar.g_strName = Replace(GlobalVar.g_strName & ";", ";" & TreeView1.SelectedNode.Parent.Text & ";", ";").TrimEnd(";"c)
                TreeView1.SelectedNode.Parent.Remove()
            Else
                GlobalVar.g_strName = Replace(GlobalVar.g_strName & ";", ";" & TreeView1.SelectedNode.Text & ";", ";").TrimEnd(";"c)
                TreeView1.SelectedNode.Remove()
            End If
            ' Rebuilds the file content from each remaining group's Tag in tree order, each
            ' followed by "[@]".
            For intLoop = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(intLoop).Tag <> "" Then
                    strValue = strValue & TreeView1.Nodes(intLoop).Tag & "[@]"
                End If
            Next
            If TreeView1.Nodes.Count = 0 Then GlobalVar.g_strName = ""
            ' Opening a StreamWriter on a path overwrites groups.dat. An empty tree leaves only a
            ' blank line, which getList reads as no groups because it holds no "[@]".
            Dim sw As TextWriter = New StreamWriter(GlobalVar.AppPath & "\groups.dat")
            If TreeView1.Nodes.Count = 0 Then
                sw.WriteLine("")
            Else
                sw.WriteLine(strValue)
            End If
            sw.Close()
        End If
    End Sub
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If MsgBox("Are you sure you want to delete all Contact Groups?", MsgBoxStyle.YesNo, _
           "Confirmation:") = MsgBoxResult.Yes Then
            ' Clears the tree, overwrites groups.dat with a blank line and empties the name list,
            ' so the next load shows no groups.
            TreeView1.Nodes.Clear()
            Dim sw As TextWriter = New StreamWriter(GlobalVar.AppPath & "\groups.dat")
            sw.WriteLine("")
            sw.Close()
            GlobalVar.g_strName = ""
        End If
    End Sub
    Private Sub MenuItem8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objfrm As New frmMain
        objfrm.Show()
        Me.Hide()
    End Sub
    Private Sub frmGroups_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' When the working area is wider than tall, the tree is made wide and short and the
        ' picture is raised; otherwise the tree is narrow and tall.
        If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height < _
        System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            PictureBox2.Top = 170
            TreeView1.Width = 320
            TreeView1.Height = 140
        Else
            PictureBox2.Top = 250
            TreeView1.Width = 240
            TreeView1.Height = 218
        End If
    End Sub
    Sub getList()
        Dim temp As String = ""
        ' Reads the whole file at once; StreamReader throws if groups.dat does not exist.
        Dim sr As TextReader = New StreamReader(GlobalVar.AppPath & "\groups.dat")
        temp = sr.ReadToEnd
        sr.Close()
        GlobalVar.g_strName = ""
        ' A file without any "[@]" holds no groups, so the tree stays empty, as it does after
        ' delete-all.
        If InStr(temp, "[@]") > 0 Then
            Dim arrGroups As Array = Split(temp, "[@]")
            Dim x As Short
            Dim j As Short
            Dim arrP As Array
            Dim arrPN As Array
            Dim strChkBox As String
            Dim strContactList As String
            For x = 0 To UBound(arrGroups)
                ' Only pieces containing "~}" count as groups, so the empty piece after the final
                ' "[@]" is skipped.
                If InStr(arrGroups.GetValue(x), "~}") > 0 Then
                    arrP = Split(arrGroups.GetValue(x), "~}")
                    ' Members are separated by "[:]". The node text is the part before "~}" from
                    ' position 6 on, and Tag keeps the full record for edit and delete.
                    arrPN = Split(arrP.GetValue(1), "[:]")
                    TreeView1.Nodes.Add(Mid(arrP.GetValue(0), 6)).Tag = arrGroups.GetValue(x)
                    ' Builds the name list as ";name1;name2", from which edit and delete remove a
                    ' name between ";" marks.
                    GlobalVar.g_strName = GlobalVar.g_strName & ";" & Mid(arrP.GetValue(0), 6)
                    For j = 0 To UBound(arrPN)
                        strContactList = Trim(arrPN.GetValue(j))
                        ' A member's shown text is what comes before "[<]" minus its last
                        ' character: "Ann [<]x" gives "Ann " and then "Ann".
                        Dim y As Array = Split(strContactList, "[<]")
                        strChkBox = Mid(y.GetValue(0), 1, Len(y.GetValue(0)) - 1)
                        TreeView1.Nodes(x).Nodes.Add(strChkBox).Tag = ""
                        TreeView1.Nodes(x).Nodes(j).ImageIndex = 0
                        TreeView1.Nodes(x).Nodes(j).SelectedImageIndex = 0
                    Next
                End If
            Next
        End If
    End Sub
    Sub selectNode()
        ' Selecting the first group gives edit and delete a node to act on.
        If TreeView1.Nodes.Count > 0 Then
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            TreeView1.Focus()
        End If
    End Sub

    Protected Sub cmenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenu.Popup
        Dim newGroupMnu = New MenuItem
        newGroupMnu.Text = "&New Group"
        Dim editGroupMnu = New MenuItem
        editGroupMnu.Text = "&Edit Group"
        Dim deleteGroupMnu = New MenuItem
        deleteGroupMnu.Text = "&Delete Group"
        ' The items are cleared and rebuilt on every popup, so each new item gets exactly one
        ' handler.
        cmenu.MenuItems.Clear()
        cmenu.MenuItems.Add(newGroupMnu)
        cmenu.MenuItems.Add(editGroupMnu)
        cmenu.MenuItems.Add(deleteGroupMnu)
        ' Indices 1 and 2 are edit and delete, disabled on an empty tree for the same reason as in
        ' the main menu.
        If TreeView1.Nodes.Count = 0 Then
            cmenu.MenuItems(1).Enabled = False
            cmenu.MenuItems(2).Enabled = False
        Else
            cmenu.MenuItems(1).Enabled = True
            cmenu.MenuItems(2).Enabled = True
        End If
        ' The new items reuse the main-menu handlers, so both menus act the same way.
        AddHandler newGroupMnu.Click, AddressOf MenuItem3_Click
        AddHandler editGroupMnu.Click, AddressOf MenuItem4_Click
        AddHandler deleteGroupMnu.Click, AddressOf MenuItem6_Click
    End Sub
End Class
