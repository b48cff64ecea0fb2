Partial Class frmImgMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents fbdBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents treSource As System.Windows.Forms.TreeView
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents treDestination As System.Windows.Forms.TreeView
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents grpResolution As System.Windows.Forms.GroupBox
    Friend WithEvents rad640by480 As System.Windows.Forms.RadioButton
    Friend WithEvents rad800by600 As System.Windows.Forms.RadioButton
    Friend WithEvents rad1024by768 As System.Windows.Forms.RadioButton
    Friend WithEvents radOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents radOther As System.Windows.Forms.RadioButton
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblBy As System.Windows.Forms.Label
    Friend WithEvents grpFileType As System.Windows.Forms.GroupBox
    Friend WithEvents cobFileType As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmImgMain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.fbdBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.btnConvert = New System.Windows.Forms.Button
        Me.treSource = New System.Windows.Forms.TreeView
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.treDestination = New System.Windows.Forms.TreeView
        Me.lblSource = New System.Windows.Forms.Label
        Me.lblDestination = New System.Windows.Forms.Label
        Me.grpResolution = New System.Windows.Forms.GroupBox
        Me.lblBy = New System.Windows.Forms.Label
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.radOther = New System.Windows.Forms.RadioButton
        Me.radOriginal = New System.Windows.Forms.RadioButton
        Me.rad1024by768 = New System.Windows.Forms.RadioButton
        Me.rad800by600 = New System.Windows.Forms.RadioButton
        Me.rad640by480 = New System.Windows.Forms.RadioButton
        Me.grpFileType = New System.Windows.Forms.GroupBox
        Me.cobFileType = New System.Windows.Forms.ComboBox
        Me.grpResolution.SuspendLayout()
        Me.grpFileType.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        Me.MenuItem1.Text = "File"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Exit"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4})
        Me.MenuItem3.Text = "Help"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "About"
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(312, 400)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.TabIndex = 2
        Me.btnConvert.Text = "Convert >>"
        '
        'treSource
        '
        Me.treSource.BackColor = System.Drawing.Color.WhiteSmoke
        Me.treSource.HideSelection = False
        Me.treSource.ImageList = Me.imgList
        Me.treSource.Location = New System.Drawing.Point(23, 55)
        Me.treSource.Name = "treSource"
        Me.treSource.Size = New System.Drawing.Size(209, 433)
        Me.treSource.TabIndex = 3
        '
        'imgList
        '
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'treDestination
        '
        Me.treDestination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.treDestination.BackColor = System.Drawing.Color.WhiteSmoke
        Me.treDestination.HideSelection = False
        Me.treDestination.HotTracking = True
        Me.treDestination.ImageList = Me.imgList
        Me.treDestination.Location = New System.Drawing.Point(480, 55)
        Me.treDestination.Name = "treDestination"
        Me.treDestination.Size = New System.Drawing.Size(208, 433)
        Me.treDestination.TabIndex = 4
        '
        'lblSource
        '
        Me.lblSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Location = New System.Drawing.Point(24, 24)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(232, 24)
        Me.lblSource.TabIndex = 5
        Me.lblSource.Text = "Select files to convert:"
        '
        'lblDestination
        '
        Me.lblDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestination.Location = New System.Drawing.Point(480, 24)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(232, 24)
        Me.lblDestination.TabIndex = 6
        Me.lblDestination.Text = "Select destination:"
        '
        'grpResolution
        '
        Me.grpResolution.Controls.Add(Me.lblBy)
        Me.grpResolution.Controls.Add(Me.txtHeight)
        Me.grpResolution.Controls.Add(Me.txtWidth)
        Me.grpResolution.Controls.Add(Me.radOther)
        Me.grpResolution.Controls.Add(Me.radOriginal)
        Me.grpResolution.Controls.Add(Me.rad1024by768)
        Me.grpResolution.Controls.Add(Me.rad800by600)
        Me.grpResolution.Controls.Add(Me.rad640by480)
        Me.grpResolution.Location = New System.Drawing.Point(272, 64)
        Me.grpResolution.Name = "grpResolution"
        Me.grpResolution.Size = New System.Drawing.Size(160, 200)
        Me.grpResolution.TabIndex = 7
        Me.grpResolution.TabStop = False
        Me.grpResolution.Text = "Resolution"
        '
        'lblBy
        '
        Me.lblBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBy.Location = New System.Drawing.Point(68, 170)
        Me.lblBy.Name = "lblBy"
        Me.lblBy.Size = New System.Drawing.Size(24, 16)
        Me.lblBy.TabIndex = 7
        Me.lblBy.Text = "X"
        Me.lblBy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBy.Visible = False
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(96, 168)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(56, 20)
        Me.txtHeight.TabIndex = 6
        Me.txtHeight.Text = ""
        Me.txtHeight.Visible = False
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(8, 168)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(56, 20)
        Me.txtWidth.TabIndex = 5
        Me.txtWidth.Text = ""
        Me.txtWidth.Visible = False
        '
        'radOther
        '
        Me.radOther.Location = New System.Drawing.Point(24, 144)
        Me.radOther.Name = "radOther"
        Me.radOther.TabIndex = 4
        Me.radOther.Text = "Other"
        '
        'radOriginal
        '
        Me.radOriginal.Checked = True
        Me.radOriginal.Location = New System.Drawing.Point(24, 24)
        Me.radOriginal.Name = "radOriginal"
        Me.radOriginal.TabIndex = 3
        Me.radOriginal.TabStop = True
        Me.radOriginal.Text = "Original"
        '
        'rad1024by768
        '
        Me.rad1024by768.Location = New System.Drawing.Point(24, 114)
        Me.rad1024by768.Name = "rad1024by768"
        Me.rad1024by768.TabIndex = 2
        Me.rad1024by768.Text = "1024 X 768"
        '
        'rad800by600
        '
        Me.rad800by600.Location = New System.Drawing.Point(24, 84)
        Me.rad800by600.Name = "rad800by600"
        Me.rad800by600.TabIndex = 1
        Me.rad800by600.Text = "800 X 600"
        '
        'rad640by480
        '
        Me.rad640by480.Location = New System.Drawing.Point(24, 54)
        Me.rad640by480.Name = "rad640by480"
        Me.rad640by480.TabIndex = 0
        Me.rad640by480.Text = "640 X 480"
        '
        'grpFileType
        '
        Me.grpFileType.Controls.Add(Me.cobFileType)
        Me.grpFileType.Location = New System.Drawing.Point(272, 280)
        Me.grpFileType.Name = "grpFileType"
        Me.grpFileType.Size = New System.Drawing.Size(160, 64)
        Me.grpFileType.TabIndex = 8
        Me.grpFileType.TabStop = False
        Me.grpFileType.Text = "File Type"
        '
        'cobFileType
        '
        Me.cobFileType.Location = New System.Drawing.Point(8, 24)
        Me.cobFileType.Name = "cobFileType"
        Me.cobFileType.Size = New System.Drawing.Size(144, 21)
        Me.cobFileType.TabIndex = 0
        '
        'frmImgMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(720, 505)
        Me.Controls.Add(Me.grpFileType)
        Me.Controls.Add(Me.grpResolution)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.treDestination)
        Me.Controls.Add(Me.treSource)
        Me.Controls.Add(Me.btnConvert)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmImgMain"
        Me.Text = "ImgConverter 2.0 - www.SELLEREX.example"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.grpResolution.ResumeLayout(False)
        Me.grpFileType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
