Partial Class frmAddGroup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtGrpName As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pctAdd As System.Windows.Forms.PictureBox
    Friend WithEvents pctMinus As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents lstMembers As System.Windows.Forms.TreeView
    Friend WithEvents imgTree As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents cmenu1 As System.Windows.Forms.ContextMenu
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAddGroup))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtGrpName = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.pctAdd = New System.Windows.Forms.PictureBox()
        Me.pctMinus = New System.Windows.Forms.PictureBox()
        Me.lstMembers = New System.Windows.Forms.TreeView()
        Me.imgTree = New System.Windows.Forms.ImageList()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.TreeView3 = New System.Windows.Forms.TreeView()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.cmenu1 = New System.Windows.Forms.ContextMenu()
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
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.Text = "Menu"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Insert Contact"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Back to Groups"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Back to Home"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Size = New System.Drawing.Size(320, 40)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 250)
        Me.PictureBox2.Size = New System.Drawing.Size(320, 18)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.Text = "Group Name:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Members:"
        '
        'txtGrpName
        '
        Me.txtGrpName.Location = New System.Drawing.Point(8, 64)
        Me.txtGrpName.Size = New System.Drawing.Size(224, 22)
        Me.txtGrpName.Text = ""
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(25, 20)
        '
        'pctAdd
        '
        Me.pctAdd.Location = New System.Drawing.Point(176, 8)
        Me.pctAdd.Size = New System.Drawing.Size(25, 20)
        Me.pctAdd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pctMinus
        '
        Me.pctMinus.Location = New System.Drawing.Point(144, 8)
        Me.pctMinus.Size = New System.Drawing.Size(25, 20)
        Me.pctMinus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lstMembers
        '
        Me.lstMembers.ContextMenu = Me.cmenu1
        Me.lstMembers.ImageList = Me.imgTree
        Me.lstMembers.Location = New System.Drawing.Point(8, 120)
        Me.lstMembers.ShowLines = False
        Me.lstMembers.ShowPlusMinus = False
        Me.lstMembers.ShowRootLines = False
        Me.lstMembers.Size = New System.Drawing.Size(224, 120)
        '
        'imgTree
        '
        Me.imgTree.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.imgTree.ImageSize = New System.Drawing.Size(16, 16)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGo)
        Me.Panel1.Controls.Add(Me.TreeView3)
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Controls.Add(Me.txtFind)
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Size = New System.Drawing.Size(240, 220)
        Me.Panel1.Visible = False
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(184, 0)
        Me.btnGo.Size = New System.Drawing.Size(56, 22)
        Me.btnGo.Text = "Search"
        '
        'TreeView3
        '
        Me.TreeView3.CheckBoxes = True
        Me.TreeView3.ImageList = Me.imgTree
        Me.TreeView3.Location = New System.Drawing.Point(0, 21)
        Me.TreeView3.ShowLines = False
        Me.TreeView3.ShowPlusMinus = False
        Me.TreeView3.ShowRootLines = False
        Me.TreeView3.Size = New System.Drawing.Size(240, 199)
        Me.TreeView3.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.ImageList = Me.imgTree
        Me.TreeView1.Location = New System.Drawing.Point(0, 21)
        Me.TreeView1.ShowLines = False
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(240, 199)
        '
        'txtFind
        '
        Me.txtFind.BackColor = System.Drawing.Color.LightBlue
        Me.txtFind.Size = New System.Drawing.Size(240, 22)
        Me.txtFind.Text = " search..."
        '
        'frmAddGroup
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstMembers)
        Me.Controls.Add(Me.pctAdd)
        Me.Controls.Add(Me.pctMinus)
        Me.Controls.Add(Me.txtGrpName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Text = "SMS Scheduler"

    End Sub
End Class
