Partial Class NewSMS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtSend As System.Windows.Forms.DateTimePicker
    Friend WithEvents lstTo As System.Windows.Forms.TreeView
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtSend = New System.Windows.Forms.DateTimePicker()
        Me.lstTo = New System.Windows.Forms.TreeView()
        Me.txtMsg = New System.Windows.Forms.TextBox()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Save"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.Text = "Menu"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Back to Home"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.Text = "Send on:"
        '
        'dtSend
        '
        Me.dtSend.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtSend.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtSend.Location = New System.Drawing.Point(8, 24)
        Me.dtSend.Size = New System.Drawing.Size(224, 22)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.Text = "To:"
        '
        'lstTo
        '
        Me.lstTo.CheckBoxes = True
        Me.lstTo.Location = New System.Drawing.Point(8, 68)
        Me.lstTo.ShowLines = False
        Me.lstTo.ShowPlusMinus = False
        Me.lstTo.ShowRootLines = False
        Me.lstTo.Size = New System.Drawing.Size(224, 90)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 164)
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.Text = "Message:"
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(8, 180)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Size = New System.Drawing.Size(224, 70)
        Me.txtMsg.Text = ""
        '
        'NewSMS
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lstTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtSend)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.MainMenu1
        Me.Text = "SMS Scheduler"

    End Sub
End Class
