' Manages a list of scheduled SMS records kept in sms.dat in the application folder: it loads them
' into a tree keyed by send time, shows the selected record's recipients and text, and lets the
' user create, edit, delete, purge or immediately send records. The file is one string with
' records separated by "[@]", and each record holds date, recipients and message separated by
' "[~]"; line breaks in the message are written as "[|]". Every change rewrites the whole file
' from the tree, where each node's Text is the date and its Tag is "recipients[~]message". New and
' edited entries are passed to other forms through shared GlobalVar fields before this form hides
' itself.
Imports InTheHand.WindowsMobile.PocketOutlook
Imports System.IO

Public Class frmMain

    Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        GlobalVar.AppPath = Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)

        ' AppPath must be set before getList, because every file path is built from it; showMenu
        ' runs last so the menu state matches the loaded node count.
        getList()
        selectNode()
        showMenu()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch, so it can be called again after the file has been rewritten.
    ''' </summary>
    Sub getList()

        Dim tmpSMS As String
        Dim x As Short
        Dim arrayData, arrayVal As Array
        Dim dtVal As DateTime
        Dim strTmp, strMsg As String

        tmpSMS = ""

        TreeView1.Nodes.Clear()

        ' sms.dat must already exist, because StreamReader throws if the file is missing.
        Dim objTR As TextReader = New StreamReader(GlobalVar.AppPath & "\sms.dat")
        tmpSMS = objTR.ReadToEnd()
        objTR.Close()

        If InStr(tmpSMS, "[@]") > 0 Then

            arrayData = Split(tmpSMS, "[@]")

            For x = 0 To UBound(arrayData)

                ' Pieces without "[~]" are skipped, such as the newline that WriteLine leaves
                ' after the final "[@]".
                If InStr(arrayData(x), "[~]") > 0 Then

                    arrayVal = Split(arrayData(x), "[~]")
                    ' Field 0 is converted to DateTime implicitly, so it must parse in the device
                    ' culture; the node text is this date formatted again by CStr, and later
                    ' handlers read it back with CDate.
                    dtVal = arrayVal.GetValue(0) 'Date
                    strTmp = arrayVal.GetValue(1) 'Mobile No.
                    strMsg = arrayVal.GetValue(2)

                    TreeView1.Nodes.Add(CStr(dtVal)).Tag = strTmp & "[~]" & strMsg

                    ' Records whose time has already passed get image 1, so past entries look
                    ' different from pending ones.
                    If dtVal < Now Then
                        TreeView1.Nodes(x).ImageIndex = 1
                        TreeView1.Nodes(x).SelectedImageIndex = 1
                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Selects the first node and fills dispMsg with its recipients and message, using the same
    ''' formatting as TreeView1_AfterSelect; it also resets the shared g_strSMS buffer.
    ''' </summary>
    Sub selectNode()
        Dim tmpMobiles, tmpNum As String, tmp As Short, arrayTmp, arraySub As Array, i As Short
        SIP.Visible = False 'hides or shows the input panel

        GlobalVar.g_strSMS = ""

        If TreeView1.Nodes.Count > 0 Then 'If we have a node
            TreeView1.SelectedNode = TreeView1.Nodes(0) 'select the first node
            TreeView1.Focus()
            arrayTmp = Split(TreeView1.Nodes(0).Tag, "[~]")
            tmpMobiles = arrayTmp.GetValue(0)

            If InStr(tmpMobiles, "[%]") > 0 Then

                arraySub = Split(tmpMobiles, "[%]")

                For i = 0 To UBound(arraySub)

                    ' Group entry: tmp is found before "{~" is removed, so the shift of two
                    ' characters makes tmp-3 the name length; "{~Team~}" has "~}" at position 7,
                    ' and Mid("Team~}",1,4) gives "Team", shown as "Team (group)" once the
                    ' trailing "; " is cut.
                    If InStr(arraySub(i), "{~") > 0 Then
                        tmp = InStr(arraySub(i), "~}")
                        tmpNum = tmpNum & Mid(Replace(arraySub(i), "{~", ""), 1, tmp - 3) & " (group); "
                        tmpNum = Mid(tmpNum, 1, Len(tmpNum) - 2)
                    Else

                        ' Plain numbers are appended, then "[:]" becomes "; " and any remaining
                        ' square brackets are stripped from the whole accumulated text.
                        tmpNum = tmpNum & arraySub(i)
                        tmpNum = Replace(tmpNum, "[:]", "; ")
                        tmpNum = Replace(tmpNum, "[", "")
                        tmpNum = Replace(tmpNum, "]", "")

                    End If

                Next

            Else

                tmpNum = tmpMobiles
                tmpNum = Replace(tmpNum, "[:]", "; ")
                tmpNum = Replace(tmpNum, "[", "")
                tmpNum = Replace(tmpNum, "]", "")

            End If

            dispMsg.Text = "To: " & tmpNum & vbCrLf & vbCrLf & "Message: " & Replace(arrayTmp.GetValue(1), "[|]", vbCrLf)
        Else
            dispMsg.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Clears the shared date, recipient and message fields so NewSMS receives no existing record.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        GlobalVar.g_strDate = ""
        GlobalVar.g_strTo = ""
        GlobalVar.g_strMsg = ""

        Dim SendSMS As New NewSMS
        SendSMS.Show()
        Me.Hide()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
        Me.Dispose()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Sends the selected record immediately, whatever its scheduled time, and does not remove it
    ''' from the list.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        Dim strSmsMsg, strMobiles, strMobileNo As String
        Dim arrayPhone, arraySub As Array
        Dim tmp As Short

        arraySub = Split(TreeView1.SelectedNode.Tag, "[~]")
        strMobiles = arraySub.GetValue(0)
        strSmsMsg = arraySub.GetValue(1)

        Dim objSMS As New SmsMessage

        ' Recipients are separated by "[:]"; in each piece the "[%]" markers are removed and the
        ' text is split on "[<]".
        arrayPhone = Split(strMobiles, "[:]")
        For tmp = 0 To UBound(arrayPhone)
            Dim arrayVal As Array = Split(Replace(arrayPhone(tmp), "[%]", ""), "[<]")
            ' Keeps the text after "[<]" minus its last three characters; for example,
            ' "A[<]12345xyz" yields "12345".
            strMobileNo = Mid(arrayVal.GetValue(1), 1, Len(arrayVal.GetValue(1)) - 3)
            objSMS.To.Add(New Recipient(strMobileNo))
        Next

        ' Turns the stored "[|]" markers back into real line breaks before sending.
        objSMS.Body = (Replace(strSmsMsg, "[|]", vbCrLf))
        objSMS.Send()

        Cursor.Current = Cursors.Default
        Cursor.Hide()

        MsgBox("Message sent.", vbInformation, "Information:")
    End Sub

    ''' <summary>
    ''' After the node is removed, the file is rewritten from the remaining nodes in the same
    ''' date[~]recipients[~]message[@] layout that getList reads.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim strSMSData As String = "", x As Integer

        If MsgBox("Are you sure you want to delete this record?", vbYesNo, "Confirmation:") = vbYes Then

            TreeView1.SelectedNode.Remove()
            TreeView1.Refresh()

            For x = 0 To (TreeView1.Nodes.Count - 1)
                strSMSData = strSMSData & TreeView1.Nodes(x).Text & "[~]" & TreeView1.Nodes(x).Tag & "[@]"
            Next x

            Dim objTW As TextWriter = New StreamWriter(GlobalVar.AppPath & "\sms.dat")
            objTW.WriteLine(strSMSData)
            objTW.Close()

            showMenu()
        End If
    End Sub

    ''' <summary>
    ''' Purges records whose time has passed by keeping only nodes dated after Now, then reloads the
    ''' tree and selection from the rewritten file.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click

        Dim strSMSData As String = ""
        Dim dtVal As DateTime
        Dim i As Integer

        If MsgBox("Are you sure you want to delete all sent scheduled SMS?", vbYesNo, "Confirmation:") = vbYes Then

            For i = 0 To TreeView1.Nodes.Count - 1
                dtVal = CDate(TreeView1.Nodes(i).Text)
                ' Relies on the node text parsing back with CDate; a record exactly at Now is
                ' dropped as well.
                If dtVal > Now Then strSMSData = strSMSData & TreeView1.Nodes(i).Text & "[~]" & TreeView1.Nodes(i).Tag & "[@]"
            Next

            Dim objTW As TextWriter = New StreamWriter(GlobalVar.AppPath & "\sms.dat")
            objTW.WriteLine(strSMSData)
            objTW.Close()

            Call getList()
            Call selectNode()
            showMenu()
        End If

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        MsgBox("Sample SMS Scheduler" + vbCrLf + "(Freeware)" + vbCrLf + "PPC v1.4 (Build 03.24.2008)" + vbCrLf + vbCrLf + "Developed by" + vbCrLf + "Jane Doe [MVP]" + vbCrLf + "www.developer.example" + vbCrLf + vbCrLf + "Special thanks to " + vbCrLf + "John Smith for the Mobile InTheHand API Suite.", vbInformation, "About:")
    End Sub

    ''' <summary>
    ''' Empties both the tree and sms.dat; showMenu runs even when the user declines, which only
    ''' refreshes the menu state.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        If MsgBox("Are you sure you want to delete all scheduled SMS?", vbYesNo, "Confirmation:") = vbYes Then

            TreeView1.Nodes.Clear()

            Dim objTW As TextWriter = New StreamWriter(GlobalVar.AppPath & "\sms.dat")
            objTW.WriteLine("")
            objTW.Close()

        End If
        showMenu()

    End Sub

    ''' <summary>
    ''' Edit passes the selected record through GlobalVar fields and gathers every other record in
    ''' file format into g_strSMS, so that text can be written back without the record being edited.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        GlobalVar.g_strDate = ""
        GlobalVar.g_strTo = ""
        GlobalVar.g_strMsg = ""

        Dim x As Short
        Dim arraySMSTmp As Array = Split(TreeView1.SelectedNode.Tag, "[~]")

        GlobalVar.g_strDate = TreeView1.SelectedNode.Text
        GlobalVar.g_strTo = arraySMSTmp.GetValue(0)
        GlobalVar.g_strMsg = arraySMSTmp.GetValue(1)

        For x = 0 To (TreeView1.Nodes.Count - 1)
            ' Records are compared by Index, so two identical records are still told apart.
            If TreeView1.Nodes.Item(x).Index <> TreeView1.SelectedNode.Index Then
                GlobalVar.g_strSMS = GlobalVar.g_strSMS & TreeView1.Nodes(x).Text & "[~]" & TreeView1.Nodes(x).Tag & "[@]"
            End If
        Next

        Dim SendSMS As New NewSMS
        SendSMS.Show()
        Me.Hide()

    End Sub

    ''' <summary>
    ''' When app.dat holds fewer than three characters, Sender.exe is scheduled to start five
    ''' seconds from now and "RunSender=1" is written, so later loads skip this step; app.dat must
    ''' exist.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpRunSender As String
        Dim objTR As TextReader = New StreamReader(GlobalVar.AppPath & "\app.dat")
        tmpRunSender = objTR.ReadToEnd()
        objTR.Close()

        If tmpRunSender.Length < 3 Then
            UserNotifications.RunApplication(GlobalVar.AppPath & "\Sender.exe", "", DateAdd(DateInterval.Second, 5, Now))
            Dim objTW As TextWriter = New StreamWriter(GlobalVar.AppPath & "\app.dat")
            objTW.WriteLine("RunSender=1")
            objTW.Close()
        End If

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click

        Dim frmMe As New frmGroups
        frmMe.Show()
        Me.Hide()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' A working area wider than it is tall is treated as landscape, with the list and details
        ' side by side; otherwise they are stacked vertically for portrait.
        If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height < System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            TreeView1.Width = 165
            TreeView1.Height = 132
            dispMsg.Left = 165
            dispMsg.Top = 40
            dispMsg.Width = 155
            dispMsg.Height = 132
            PictureBox2.Top = 170
        Else
            TreeView1.Width = 240
            TreeView1.Height = 125
            dispMsg.Left = 0
            dispMsg.Top = 164
            dispMsg.Width = 240
            dispMsg.Height = 88
            PictureBox2.Top = 250
        End If

    End Sub

    ''' <summary>
    ''' Shows recipients and message for the tapped node, with the same group and number formatting
    ''' as selectNode; nodes whose Tag has no "[~]" leave the display unchanged.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        Dim tmpMobiles, tmpNum As String, arraySub, tmpArray As Array, tmp, i As Short

        tmpNum = ""

        If InStr(e.Node.Tag, "[~]") > 0 Then
            tmpArray = Split(e.Node.Tag, "[~]")

            tmpMobiles = tmpArray.GetValue(0)

            If InStr(tmpMobiles, "[%]") > 0 Then

                arraySub = Split(tmpMobiles, "[%]")

                For i = 0 To UBound(arraySub)

                    If InStr(arraySub(i), "{~") > 0 Then
                        tmp = InStr(arraySub(i), "~}")
                        tmpNum = tmpNum & Mid(Replace(arraySub(i), "{~", ""), 1, tmp - 3) & " (group); "
                        tmpNum = Mid(tmpNum, 1, Len(tmpNum) - 2)
                    Else

                        tmpNum = tmpNum & arraySub(i)

                        tmpNum = Replace(tmpNum, "[:]", "; ")
                        tmpNum = Replace(tmpNum, "[", "")
                        tmpNum = Replace(tmpNum, "]", "")

                    End If

                Next

            Else

                tmpNum = tmpMobiles
                tmpNum = Replace(tmpNum, "[:]", "; ")
                tmpNum = Replace(tmpNum, "[", "")
                tmpNum = Replace(tmpNum, "]", "")

            End If

            dispMsg.Text = "To: " & tmpNum & vbCrLf & vbCrLf & "Message: " & Replace(tmpArray.GetValue(1), "[|]", vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Builds the context menu again on each popup; Edit, Delete and Send Now are disabled while
    ''' the tree is empty.
    ''' </summary>
    Protected Sub cmenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmenu.Popup

        Dim MenuItem1 As New MenuItem, MenuItem2 As New MenuItem, MenuItem3 As New MenuItem, MenuItem4 As New MenuItem

        MenuItem1.Text = "&New..."
        MenuItem2.Text = "&Edit"
        MenuItem3.Text = "&Delete"
        MenuItem4.Text = "&Send Now"

        cmenu.MenuItems.Clear()

        cmenu.MenuItems.Add(MenuItem1)
        cmenu.MenuItems.Add(MenuItem2)
        cmenu.MenuItems.Add(MenuItem3)
        cmenu.MenuItems.Add(MenuItem4)

        If TreeView1.Nodes.Count = 0 Then
            cmenu.MenuItems(1).Enabled = False
            cmenu.MenuItems(2).Enabled = False
            cmenu.MenuItems(3).Enabled = False
        Else
            cmenu.MenuItems(1).Enabled = True
            cmenu.MenuItems(2).Enabled = True
            cmenu.MenuItems(3).Enabled = True
        End If

        ' Context items reuse the main menu handlers: New, Edit, Delete and Send Now in that
        ' order.
        AddHandler MenuItem1.Click, AddressOf MenuItem3_Click
        AddHandler MenuItem2.Click, AddressOf MenuItem4_Click
        AddHandler MenuItem3.Click, AddressOf MenuItem14_Click
        AddHandler MenuItem4.Click, AddressOf MenuItem9_Click

    End Sub

    ''' <summary>
    ''' Any press on the tree opens the context menu at the tree's top-left corner.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        TreeView1.ContextMenu.Show(TreeView1, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' Enables or disables the record-dependent menu items by node count, and clears the detail
    ''' text when no records remain.
    ''' </summary>
    Sub showMenu()
        If TreeView1.Nodes.Count = 0 Then
            MenuItem4.Enabled = False
            MenuItem5.Enabled = False
            MenuItem9.Enabled = False
            dispMsg.Text = ""
        Else
            MenuItem4.Enabled = True
            MenuItem5.Enabled = True
            MenuItem9.Enabled = True
        End If
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Dim frmSMS As New frmSMSVote
        frmSMS.Show()
        Me.Hide()

    End Sub
End Class
