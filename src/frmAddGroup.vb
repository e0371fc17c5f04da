' Lets the user build or edit a named group of phone contacts and append it to groups.dat. The
' form switches between two modes, tracked by MenuItem1's caption. In "Done" mode the Pocket
' Outlook contact trees are shown: TreeView1 lists names starting with A and TreeView3 lists typed
' searches, and the user checks entries there. Pressing Done runs getContact, which copies the
' checked entries from the tree named by pickFrom into lstMembers and switches to "Save" mode.
' Each member node's Tag holds "Name [<]number[>]", and on Save these tags are joined with "[:]"
' into one record.
Imports InTheHand.WindowsMobile.PocketOutlook


Public Class frmAddGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Semicolon-prefixed list of the current member tags, rebuilt by getContact so that a tag
    ''' already in lstMembers is not added twice.
    ''' </summary>
    Dim strMem As String

    ''' <summary>
    ''' Names the contact tree getContact reads: "T1" for TreeView1 and "T3" for TreeView3. It is
    ''' set by the AfterCheck handlers and by searches, and it is cleared after each harvest, so one
    ''' Done reads only one tree.
    ''' </summary>
    Dim pickFrom As String
    ''' <summary>
    ''' Holds the display name and mobile number of the contact that showSearch or showContacts is
    ''' currently listing.
    ''' </summary>
    Dim iname, ino As String
    ''' <summary>
    ''' Pocket Outlook session whose Contacts folder feeds both contact trees.
    ''' </summary>
    Dim myapp As New OutlookSession

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' ImageList1 is filled by InitializeComponent, so the button images can only be set after
        ' that call. Index 0 is the minus image at rest and index 1 is the add image.
        pctMinus.Image = ImageList1.Images.Item(0)
        pctAdd.Image = ImageList1.Images.Item(1)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'move the data into the grp txt file
        Dim tw As IO.TextWriter
        Dim tr As IO.TextReader
        Dim sline, group As String

        Dim i As Int16

        ' The same menu item has two roles. While the contact pickers are shown its caption is
        ' "Done" and it merges the checked contacts into the member list; otherwise its caption is
        ' "Save" and it writes the group.
        If MenuItem1.Text = "Done" Then
            getContact()

        Else
            If lstMembers.Nodes.Count = 0 Or txtGrpName.Text = "" Then
                MsgBox("Contact Group Name and Members should not be empty.", vbInformation, "Information:")
                txtGrpName.Focus()
                Exit Sub
            End If

            ' Looks for the typed name between ";" marks in g_strName, so only a whole name matches.
            If InStr(g_strName & ";", ";" & txtGrpName.Text & ";") > 0 Then
                MsgBox("Contact Group Name already exists. Please assign another.", vbInformation, "Information:")
                txtGrpName.Focus()
                Exit Sub
            End If

            ' Each member tag is added with a leading "[:]", and Mid(group, 4) then drops the
            ' first three characters. For tags "A [<]1[>]" and "B [<]2[>]", "[:]A [<]1[>][:]B
            ' [<]2[>]" becomes "A [<]1[>][:]B [<]2[>]".
            For i = 0 To lstMembers.Nodes.Count - 1
                group = group & "[:]" & lstMembers.Nodes(i).Tag
            Next i
            group = Mid(group, 4)

            ' The record layout is "[%]{~name~} members[%][@]". Any "[%]" inside the member text
            ' is removed so it cannot be mistaken for the record's own delimiters. For group
            ' "Team" with the members above, the record is "[%]{~Team~} A [<]1[>][:]B
            ' [<]2[>][%][@]".
            sline = "[%]{~" & txtGrpName.Text & "~} " & Replace(group, "[%]", "") & "[%][@]"


            ' Read edit group file
            Dim Line As String
            Line = ""
            ' When grp_Name is set, the existing contents come from g_strGrp; otherwise the whole
            ' groups.dat file is read.
            If Not grp_Name = "" Then
                Line = GlobalVar.g_strGrp
            Else
                tr = New IO.StreamReader(GlobalVar.AppPath & "\groups.dat")
                Line = tr.ReadToEnd
                tr.Close()
            End If

            ' Line breaks are stripped so the file stays one run of records. WriteLine adds a
            ' trailing newline, and the next save strips it again.
            Line = Replace(Line, Environment.NewLine, "")

            ' Clears grp_Name and g_strGrp before rewriting, so the next load of this form does
            ' not pre-fill from them.
            grp_Name = ""
            g_strGrp = ""
            ' StreamWriter overwrites groups.dat, so the file becomes the previous contents
            ' followed by the new record.
            tw = New IO.StreamWriter(GlobalVar.AppPath & "\groups.dat")
            tw.WriteLine(Line & sline)
            tw.Close()

            Dim gp As New frmGroups

            gp.Show()
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Returns to the group list without saving; this form is hidden rather than closed.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim frm As New frmGroups()
        frm.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Opens the contact picker with the full list and hides any search results. Focusing txtFind
    ''' also clears it through its GotFocus handler.
    ''' </summary>
    Private Sub pctAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctAdd.Click
        pctAdd.Image = ImageList1.Images.Item(1)
        pctMinus.Image = ImageList1.Images.Item(2)
        TreeView3.Visible = False
        showContacts()
        txtFind.Text = ""
        txtFind.Focus()

    End Sub

    ''' <summary>
    ''' The minus button shows image 2 while the removal runs. If no member node is selected,
    ''' SelectedNode is Nothing and the call throws, but the catch still restores image 0.
    ''' </summary>
    Private Sub pctMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMinus.Click
        pctAdd.Image = ImageList1.Images.Item(1)
        pctMinus.Image = ImageList1.Images.Item(2)

        ' if focus in listbox

        Try

            lstMembers.SelectedNode.Remove()

            pctMinus.Image = ImageList1.Images.Item(0)
        Catch ex As Exception

            pctMinus.Image = ImageList1.Images.Item(0)
        End Try
    End Sub


    Private Sub txtGrpName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGrpName.GotFocus
        SIP.Visible = True
    End Sub

    Private Sub txtGrpName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGrpName.LostFocus

        SIP.Visible = False

    End Sub

    Private Sub frmAddGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctcName, word As String
        Dim words As Array
        Dim i As Int16
        txtGrpName.Focus()
        lstMembers.Nodes.Clear()


        ' if come from tree view page 
        If Not grp_Name = "" Then
            words = Split(grp_Members, "[:]")
            For i = 0 To UBound(words, 1)
                word = Trim(words.GetValue(i))
                ctcName = Replace(word, "[", "")
                ctcName = Replace(ctcName, "]", "")
                ctcName = Replace(ctcName, "%", "")

                lstMembers.Nodes.Add(ctcName).Tag = word

            Next i
            txtGrpName.Text = grp_Name
        End If


    End Sub


    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim frm As New frmMain()
        frm.Show()
        Me.Hide()

    End Sub

    Private Sub frmAddGroup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A working area wider than it is tall is treated as landscape: the labels sit left of the
        ' name box and member list, and the pickers span 320 pixels. Otherwise the controls are
        ' stacked and the pickers are 240 pixels wide.
        If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height < System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then

            Label1.Location = New Point(8, 42)
            Label1.Size = New Size(88, 16)

            PictureBox2.Location = New Point(0, 170)

            Label2.Location = New Point(8, 70)
            Label2.Size = New Size(72, 16)

            txtGrpName.Location = New Point(96, 40)
            txtGrpName.Size = New Size(200, 22)

            ' used in wide
            lstMembers.Location = New Point(96, 72)
            lstMembers.Size = New Size(200, 86)
            ' end of wide screen

            TreeView1.Width = 320
            TreeView1.Height = 119
            TreeView3.Width = 320
            TreeView3.Height = 119
            Panel1.Width = 320
            Panel1.Height = 140
            txtFind.Width = 320
            btnGo.Location = New Point(264, 0)
        Else

            Label1.Location = New Point(8, 48)
            Label1.Size = New Size(96, 16)

            PictureBox2.Location = New Point(0, 250)

            Label2.Location = New Point(8, 104)
            Label2.Size = New Size(72, 16)

            txtGrpName.Location = New Point(8, 64)
            txtGrpName.Size = New Size(224, 22)

            lstMembers.Location = New Point(8, 120)
            lstMembers.Size = New Size(224, 114)

            TreeView1.Width = 240
            TreeView1.Height = 199
            TreeView3.Width = 240
            TreeView3.Height = 199
            Panel1.Width = 240
            Panel1.Height = 220
            txtFind.Width = 240
            btnGo.Location = New Point(184, 0)
        End If
    End Sub

    ''' <summary>
    ''' Fills TreeView3 with contacts whose last or first name falls between the typed text and that
    ''' text followed by "zzz". For example, "Sm" gives the range "Sm" to "Smzzz", which mainly
    ''' catches names starting with "Sm".
    ''' </summary>
    Public Sub showSearch()
        Dim strFind As String
        Dim strText As String

        TreeView3.Nodes.Clear()

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        ' Double quotes are removed because they delimit the values in the Restrict filter string.
        strText = Replace(txtFind.Text, Chr(34), "")

        ' default sort by last name,FN
        strFind = "([Lastname] >= " & Chr(34) & strText & Chr(34) _
            & " AND [Lastname] <= " & Chr(34) & strText & "zzz" & Chr(34) & ")" _
            & " OR ([Firstname] >= " & Chr(34) & strText & Chr(34) _
            & " AND [Firstname] <= " & Chr(34) & strText & "zzz" & Chr(34) & ")"


        For Each oContact As Contact In myapp.Contacts.Items.Restrict(strFind)

            ' The display name is "Last, First", or just whichever part is not empty.
            If oContact.LastName.Length = 0 Then
                iname = oContact.FirstName

            Else
                If oContact.FirstName.Length = 0 Then
                    iname = oContact.LastName
                Else
                    iname = oContact.LastName & ", " & oContact.FirstName
                End If
            End If

            ino = oContact.MobileTelephoneNumber
            ' Contacts without a mobile number are skipped. The Tag appends the number between
            ' "[<]" and "[>]", the format used by lstMembers and groups.dat.
            If Not ino = "" Then
                TreeView3.Nodes.Add(iname).Tag = iname & " [<]" & ino & "[>]"
            End If

        Next


        Cursor.Current = Cursors.Default
        Cursor.Hide()

    End Sub

    ''' <summary>
    ''' Switches the form into picking mode. It hides the minus button, shows the contact panel,
    ''' captions MenuItem1 "Done" and disables MenuItem2 until getContact switches back.
    ''' </summary>
    Public Sub showContacts()
        Dim strFind As String

        pctMinus.Enabled = False
        pctMinus.Visible = False
        TreeView1.Visible = True
        pctAdd.Image = ImageList1.Images.Item(1)
        Panel1.Visible = True
        MenuItem1.Text = "Done"
        MenuItem2.Enabled = False

        '----------------------------------update 1.0.3005
        If TreeView1.Nodes.Count = 0 Then
            ' hourglass
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            ' default sort by last name,FN
            strFind = "([Lastname] >= " & Chr(34) & "A" & Chr(34) _
                & " AND [Lastname] <= " & Chr(34) & "Azzz" & Chr(34) & ")" _
                & " OR ([Firstname] >= " & Chr(34) & "A" & Chr(34) _
                & " AND [Firstname] <= " & Chr(34) & "Azzz" & Chr(34) & ")"


            ' Uses the same name and number formatting as showSearch, but the filter here is fixed
            ' to the range "A" to "Azzz". TreeView1 is loaded only while it is empty, so later
            ' calls reuse the existing list.
            For Each oContact As Contact In myapp.Contacts.Items.Restrict(strFind)

                If oContact.LastName.Length = 0 Then
                    iname = oContact.FirstName

                Else
                    If oContact.FirstName.Length = 0 Then
                        iname = oContact.LastName
                    Else
                        iname = oContact.LastName & ", " & oContact.FirstName
                    End If
                End If


                ino = oContact.MobileTelephoneNumber
                If Not ino = "" Then
                    TreeView1.Nodes.Add(iname).Tag = iname & " [<]" & ino & "[>]"
                End If


            Next

            Cursor.Current = Cursors.Default
            Cursor.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Clears the search box each time it gains focus and shows the on-screen keyboard.
    ''' </summary>
    Private Sub txtFind_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.GotFocus
        txtFind.Text = ""
        SIP.Visible = True
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        showContacts()
        txtFind.Text = ""
        txtFind.Focus()
        TreeView3.Visible = False

    End Sub

    ''' <summary>
    ''' Builds strMem from the current member tags and switches back to Save mode. It then adds each
    ''' checked entry of the tree named by pickFrom whose tag is not already in strMem, displaying
    ''' the tag without its square brackets.
    ''' </summary>
    Public Sub getContact()

        Dim i, j As Int16
        Dim s As String
        strMem = ""
        If lstMembers.Nodes.Count > 0 Then
            For j = 0 To lstMembers.Nodes.Count - 1
                strMem = strMem & ";" & lstMembers.Nodes(j).Tag
            Next j
        End If

        pctMinus.Enabled = True
        pctMinus.Visible = True
        pctMinus.Image = ImageList1.Images.Item(0)
        pctAdd.Image = ImageList1.Images.Item(1)
        Panel1.Visible = False
        MenuItem1.Text = "Save"
        MenuItem2.Enabled = True

        TreeView3.Visible = False
        SIP.Visible = False

        Try

            If pickFrom = "T1" Then

                For i = 0 To TreeView1.Nodes.Count - 1
                    If TreeView1.Nodes(i).Checked = True Then

                        ' Unchecking raises AfterCheck, which sets pickFrom to the same value, so
                        ' the loop is not disturbed. pickFrom is reset only after both loops.
                        TreeView1.Nodes(i).Checked = False

                        ' rename the tag
                        If InStr(strMem, ";" & TreeView1.Nodes(i).Tag) = 0 Then
                            s = TreeView1.Nodes(i).Tag
                            s = Replace(s, "[", "")
                            s = Replace(s, "]", "")
                            lstMembers.Nodes.Add(s).Tag = TreeView1.Nodes(i).Tag
                        End If

                    End If
                Next i
            End If
        Catch exp As Exception
        End Try


        Try

            If pickFrom = "T3" Then

                For i = 0 To TreeView3.Nodes.Count - 1
                    If TreeView3.Nodes(i).Checked = True Then

                        TreeView3.Nodes(i).Checked = False

                        ' rename the tag
                        If InStr(strMem, ";" & TreeView3.Nodes(i).Tag) = 0 Then
                            s = TreeView3.Nodes(i).Tag
                            s = Replace(s, "[", "")
                            s = Replace(s, "]", "")
                            lstMembers.Nodes.Add(s).Tag = TreeView3.Nodes(i).Tag
                        End If

                    End If
                Next i
            End If
        Catch exp As Exception
        End Try


        ' Clearing pickFrom means a second Done with nothing newly checked adds no members.
        pickFrom = ""
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        pickFrom = "T1"

    End Sub

    Private Sub TreeView3_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView3.AfterCheck
        pickFrom = "T3"
    End Sub

    ''' <summary>
    ''' An empty search box just hides the results. Otherwise the results tree is shown and marked
    ''' as the tree to harvest before it is filled.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        If txtFind.TextLength = 0 Then
            TreeView3.Visible = False

        Else
            TreeView3.Visible = True

            pickFrom = "T3"

            showSearch()

        End If

    End Sub

    ''' <summary>
    ''' Enter runs the same search as btnGo, and Handled stops the key from reaching the text box.
    ''' </summary>
    Private Sub txtFind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFind.KeyPress
        ' for emulator onlY


        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If txtFind.TextLength = 0 Then
                TreeView3.Visible = False

            Else
                TreeView3.Visible = True

                pickFrom = "T3"

                showSearch()

            End If

        End If
    End Sub

    Private Sub txtFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyDown
        ' The Down arrow moves focus into whichever contact tree is visible, so it can be
        ' navigated from the keyboard.
        If e.KeyCode = Keys.Down Then
            If TreeView3.Visible = True Then
                TreeView3.Focus()
            Else
                TreeView1.Focus()
            End If
        End If

    End Sub

    Private Sub TreeView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TreeView1.KeyPress
        ' for emulator onlY
        If e.KeyChar = Chr(13) Then
            ' Enter checks the selected contact, which fires AfterCheck and so sets pickFrom.
            If Not TreeView1.SelectedNode Is Nothing Then
                TreeView1.SelectedNode.Checked = True
            End If
        End If
    End Sub

    Private Sub TreeView3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TreeView3.KeyPress
        ' for emulator onlY
        If e.KeyChar = Chr(13) Then
            If Not TreeView3.SelectedNode Is Nothing Then
                TreeView3.SelectedNode.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every popup with new items and new handlers, so handlers do not pile
    ''' up on old items. Delete and Delete All are disabled when the member list is empty.
    ''' </summary>
    Protected Sub cmenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenu1.Popup

        Dim mnuItem1, mnuItem2, mnuItem3 As New MenuItem()

        mnuItem1.Text = "Insert &Contact"
        mnuItem2.Text = "&Delete..."
        mnuItem3.Text = "Delete &All"


        ' First, we'll clear out the context menu.
        cmenu1.MenuItems.Clear()

        ' Next, add the MenuItems that need to be visible all the
        ' time.
        cmenu1.MenuItems.Add(mnuItem1)
        cmenu1.MenuItems.Add(mnuItem2)
        cmenu1.MenuItems.Add(mnuItem3)

        ' Finally, define the MenuItem Click event handlers and
        ' access their properties, as needed.
        If lstMembers.Nodes.Count = 0 Then
            cmenu1.MenuItems(1).Enabled = False
            cmenu1.MenuItems(2).Enabled = False

        Else
            cmenu1.MenuItems(1).Enabled = True
            cmenu1.MenuItems(2).Enabled = True

        End If

        AddHandler mnuItem1.Click, AddressOf Me.mnuItem1_Contact
        AddHandler mnuItem2.Click, AddressOf Me.mnuItem2_Delete
        AddHandler mnuItem3.Click, AddressOf Me.mnuItem3_DeleteAll

    End Sub

    ''' <summary>
    ''' Works like the add button but also sets pickFrom to "T1", so Done reads the full contact
    ''' list.
    ''' </summary>
    Protected Sub mnuItem1_Contact(ByVal sender As Object, ByVal e As System.EventArgs)
        TreeView3.Visible = False

        showContacts()
        txtFind.Text = ""
        txtFind.Focus()
        pickFrom = "T1"
    End Sub

    ''' <summary>
    ''' Removes a member only when one is selected; pctMinus instead catches the failure when
    ''' nothing is selected.
    ''' </summary>
    Protected Sub mnuItem2_Delete(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not lstMembers.SelectedNode Is Nothing Then
            lstMembers.SelectedNode.Remove()
        End If

    End Sub
    Protected Sub mnuItem3_DeleteAll(ByVal sender As Object, ByVal e As System.EventArgs)
        lstMembers.Nodes.Clear()
    End Sub
End Class
