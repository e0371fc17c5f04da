Imports InTheHand.WindowsMobile.PocketOutlook

''' <summary>
''' Sends an SMS vote at once: the vote text to the number typed.
''' </summary>
Public Class frmSMSVote
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If txtNumber.Text = "" Or txtVote.Text = "" Then
            MsgBox("Number and Vote should not be empty.", vbInformation, "Information:")
            txtNumber.Focus()
            Exit Sub
        End If

        Dim objSMS As New SmsMessage
        objSMS.To.Add(New Recipient(txtNumber.Text))
        objSMS.Body = txtVote.Text
        objSMS.Send()

        MsgBox("Message sent.", vbInformation, "Information:")
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim frm As New frmMain()
        frm.Show()
        Me.Hide()
    End Sub
End Class
