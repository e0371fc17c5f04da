Imports InTheHand.WindowsMobile.PocketOutlook
Imports System.IO

''' <summary>
''' Schedules a new SMS, or edits the one that frmMain passes in g_strDate, g_strTo and g_strMsg
''' (all "" for a new SMS). Recipients are the phone's contacts with a mobile number and the groups
''' of groups.dat.
''' </summary>
Public Class NewSMS
    Inherits System.Windows.Forms.Form

    Dim myapp As New OutlookSession

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        getRecipients()
        ' An edit opens with the record's send time and message; getRecipients checks its
        ' recipients.
        If GlobalVar.g_strDate <> "" Then
            dtSend.Value = CDate(GlobalVar.g_strDate)
            txtMsg.Text = Replace(GlobalVar.g_strMsg, "[|]", vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Lists each group, tagged with its record of groups.dat, then each contact with a mobile
    ''' number, tagged "name [&lt;]number[&gt;]" as frmAddGroup tags members. Those in g_strTo are
    ''' checked; a group is taken out of the text first, so that its members are not checked too.
    ''' </summary>
    Sub getRecipients()
        Dim iname, strTo As String

        Dim tr As TextReader = New StreamReader(GlobalVar.AppPath & "\groups.dat")
        For Each strGroup As String In Split(tr.ReadToEnd(), "[@]")
            If InStr(strGroup, "~}") > 0 Then
                lstTo.Nodes.Add(Mid(strGroup, 6, InStr(strGroup, "~}") - 6) & " (group)").Tag = strGroup
            End If
        Next
        tr.Close()

        For Each oContact As Contact In myapp.Contacts.Items
            If oContact.MobileTelephoneNumber <> "" Then
                iname = oContact.LastName & IIf(oContact.LastName <> "" And oContact.FirstName <> "", ", ", "") & oContact.FirstName
                lstTo.Nodes.Add(iname).Tag = iname & " [<]" & oContact.MobileTelephoneNumber & "[>]"
            End If
        Next

        strTo = GlobalVar.g_strTo
        For Each node As TreeNode In lstTo.Nodes
            node.Checked = InStr(strTo, node.Tag) > 0
            strTo = Replace(strTo, node.Tag, "")
        Next
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim strTo, Line As String

        For Each node As TreeNode In lstTo.Nodes
            If node.Checked Then strTo = strTo & "[:]" & node.Tag
        Next

        If strTo = "" Or txtMsg.Text = "" Then
            MsgBox("Recipients and Message should not be empty.", vbInformation, "Information:")
            txtMsg.Focus()
            Exit Sub
        End If

        ' A new record goes after the file's records, with their line breaks stripped as
        ' frmAddGroup strips groups.dat's; an edited one after g_strSMS, the records left as they
        ' were.
        If GlobalVar.g_strDate = "" Then
            Dim tr As TextReader = New StreamReader(GlobalVar.AppPath & "\sms.dat")
            Line = Replace(tr.ReadToEnd, Environment.NewLine, "")
            tr.Close()
        Else
            Line = GlobalVar.g_strSMS
        End If

        ' "date[~]recipients[~]message[@]", with "[:]" between recipients and "[|]" for each line
        ' break of the message.
        Dim tw As TextWriter = New StreamWriter(GlobalVar.AppPath & "\sms.dat")
        tw.WriteLine(Line & CStr(dtSend.Value) & "[~]" & Mid(strTo, 4) & "[~]" & Join(txtMsg.Lines, "[|]") & "[@]")
        tw.Close()

        Dim frm As New frmMain
        frm.Show()
        Me.Close()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim frm As New frmMain()
        frm.Show()
        Me.Hide()
    End Sub
End Class
