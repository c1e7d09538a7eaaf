Partial Class MiriDex
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiriDex))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip6 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip7 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Tab9 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonBlurS = New System.Windows.Forms.Button()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox89 = New System.Windows.Forms.TextBox()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Labelc1 = New System.Windows.Forms.Label()
        Me.CheckRight = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBoxDescr = New System.Windows.Forms.TextBox()
        Me.TextBoxArtist = New System.Windows.Forms.TextBox()
        Me.TextBoxBreite = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CheckDelOrig = New System.Windows.Forms.CheckBox()
        Me.CheckDelWork = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ListLanguage = New System.Windows.Forms.ListBox()
        Me.Tab3 = New System.Windows.Forms.TabPage()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.TrackGam = New System.Windows.Forms.TrackBar()
        Me.TrackK = New System.Windows.Forms.TrackBar()
        Me.TrackH = New System.Windows.Forms.TrackBar()
        Me.TrackS = New System.Windows.Forms.TrackBar()
        Me.TrackB = New System.Windows.Forms.TrackBar()
        Me.TrackG = New System.Windows.Forms.TrackBar()
        Me.TrackR = New System.Windows.Forms.TrackBar()
        Me.Foto4 = New System.Windows.Forms.PictureBox()
        Me.Tab1 = New System.Windows.Forms.TabPage()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckSun = New System.Windows.Forms.CheckBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.LabelS3 = New System.Windows.Forms.Label()
        Me.RadioV = New System.Windows.Forms.RadioButton()
        Me.RadioH = New System.Windows.Forms.RadioButton()
        Me.LabelS2 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Foto1 = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Tab0 = New System.Windows.Forms.TabPage()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Todo4 = New System.Windows.Forms.Label()
        Me.Todo3 = New System.Windows.Forms.Label()
        Me.Todo2 = New System.Windows.Forms.Label()
        Me.Todo1 = New System.Windows.Forms.Label()
        Me.TextBox15a = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15b = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label15a = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15b = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelSV = New System.Windows.Forms.Label()
        Me.LabelZN = New System.Windows.Forms.Label()
        Me.LabelQN = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.Tab2 = New System.Windows.Forms.TabPage()
        Me.BlauPanel = New System.Windows.Forms.Panel()
        Me.PictureBlau = New System.Windows.Forms.PictureBox()
        Me.TrackBlauTon = New System.Windows.Forms.TrackBar()
        Me.TrackBlauSatt = New System.Windows.Forms.TrackBar()
        Me.TrackBlauHell = New System.Windows.Forms.TrackBar()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TrackBar3 = New System.Windows.Forms.TrackBar()
        Me.CheckSkyFarb = New System.Windows.Forms.CheckBox()
        Me.CheckSkyOben = New System.Windows.Forms.CheckBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Foto2 = New System.Windows.Forms.PictureBox()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Tab5 = New System.Windows.Forms.TabPage()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.BraunPanel = New System.Windows.Forms.Panel()
        Me.PictureBraun = New System.Windows.Forms.PictureBox()
        Me.TrackBraunTon = New System.Windows.Forms.TrackBar()
        Me.TrackBraunSatt = New System.Windows.Forms.TrackBar()
        Me.TrackBraunHell = New System.Windows.Forms.TrackBar()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TrackBar7 = New System.Windows.Forms.TrackBar()
        Me.CheckEarthFarb = New System.Windows.Forms.CheckBox()
        Me.CheckEarthUnten = New System.Windows.Forms.CheckBox()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.TrackBar9 = New System.Windows.Forms.TrackBar()
        Me.TrackBar8 = New System.Windows.Forms.TrackBar()
        Me.Foto3 = New System.Windows.Forms.PictureBox()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Tab4 = New System.Windows.Forms.TabPage()
        Me.LabelER = New System.Windows.Forms.Label()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Foto5 = New System.Windows.Forms.PictureBox()
        Me.Tab8 = New System.Windows.Forms.TabPage()
        Me.ToDoList = New System.Windows.Forms.ListBox()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.StatusStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBitmap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusDir = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ErrorPanel = New System.Windows.Forms.Panel()
        Me.PanelBlur = New System.Windows.Forms.Panel()
        Me.PanelSuccess = New System.Windows.Forms.Panel()
        Me.PanelTodo = New System.Windows.Forms.Panel()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.StayButton = New System.Windows.Forms.Button()
        Me.DiscButton = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TrackBar4 = New System.Windows.Forms.TrackBar()
        Me.TrackBar5 = New System.Windows.Forms.TrackBar()
        Me.TrackBar6 = New System.Windows.Forms.TrackBar()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ToolTip8 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip9 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ResizeResult = New System.Windows.Forms.Label()
        Me.Tab9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Tab3.SuspendLayout()
        CType(Me.TrackGam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Foto4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab1.SuspendLayout()
        CType(Me.Foto1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab0.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.Tab2.SuspendLayout()
        Me.BlauPanel.SuspendLayout()
        CType(Me.PictureBlau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBlauTon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBlauSatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBlauHell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Foto2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab5.SuspendLayout()
        Me.BraunPanel.SuspendLayout()
        CType(Me.PictureBraun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBraunTon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBraunSatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBraunHell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Foto3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab4.SuspendLayout()
        CType(Me.Foto5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab8.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.ErrorPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Tab9
        '
        Me.Tab9.Controls.Add(Me.GroupBox1)
        Me.Tab9.Controls.Add(Me.Label5)
        Me.Tab9.Controls.Add(Me.Labelc1)
        Me.Tab9.Controls.Add(Me.CheckRight)
        Me.Tab9.Controls.Add(Me.Label28)
        Me.Tab9.Controls.Add(Me.TextBoxDescr)
        Me.Tab9.Controls.Add(Me.TextBoxArtist)
        Me.Tab9.Controls.Add(Me.TextBoxBreite)
        Me.Tab9.Controls.Add(Me.Label27)
        Me.Tab9.Controls.Add(Me.Label26)
        Me.Tab9.Controls.Add(Me.CheckDelOrig)
        Me.Tab9.Controls.Add(Me.CheckDelWork)
        Me.Tab9.Controls.Add(Me.Label25)
        Me.Tab9.Controls.Add(Me.Label23)
        Me.Tab9.Controls.Add(Me.Label31)
        Me.Tab9.Controls.Add(Me.Label24)
        Me.Tab9.Controls.Add(Me.Label22)
        Me.Tab9.Controls.Add(Me.Label21)
        Me.Tab9.Controls.Add(Me.Label20)
        Me.Tab9.Controls.Add(Me.ListLanguage)
        Me.Tab9.Location = New System.Drawing.Point(4, 22)
        Me.Tab9.Name = "Tab9"
        Me.Tab9.Size = New System.Drawing.Size(963, 424)
        Me.Tab9.TabIndex = 2
        Me.Tab9.Text = "Einstellungen"
        Me.Tab9.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonBlurS)
        Me.GroupBox1.Controls.Add(Me.Label89)
        Me.GroupBox1.Controls.Add(Me.Label88)
        Me.GroupBox1.Controls.Add(Me.Label87)
        Me.GroupBox1.Controls.Add(Me.Label86)
        Me.GroupBox1.Controls.Add(Me.TextBox87)
        Me.GroupBox1.Controls.Add(Me.TextBox89)
        Me.GroupBox1.Controls.Add(Me.TextBox88)
        Me.GroupBox1.Controls.Add(Me.TextBox86)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(615, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 147)
        Me.GroupBox1.TabIndex = 79
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'ButtonBlurS
        '
        Me.ButtonBlurS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBlurS.Location = New System.Drawing.Point(6, 58)
        Me.ButtonBlurS.Name = "ButtonBlurS"
        Me.ButtonBlurS.Size = New System.Drawing.Size(121, 42)
        Me.ButtonBlurS.TabIndex = 80
        Me.ButtonBlurS.Text = "Standard"
        Me.ButtonBlurS.UseVisualStyleBackColor = True
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(176, 117)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(121, 20)
        Me.Label89.TabIndex = 83
        Me.Label89.Text = "ExifImageWidth"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(176, 85)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(121, 20)
        Me.Label88.TabIndex = 82
        Me.Label88.Text = "ExifImageWidth"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(176, 53)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(121, 20)
        Me.Label87.TabIndex = 81
        Me.Label87.Text = "ExifImageWidth"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(176, 21)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(121, 20)
        Me.Label86.TabIndex = 80
        Me.Label86.Text = "ExifImageWidth"
        '
        'TextBox87
        '
        Me.TextBox87.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox87.Location = New System.Drawing.Point(133, 51)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(36, 26)
        Me.TextBox87.TabIndex = 82
        '
        'TextBox89
        '
        Me.TextBox89.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox89.Location = New System.Drawing.Point(133, 115)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(36, 26)
        Me.TextBox89.TabIndex = 84
        '
        'TextBox88
        '
        Me.TextBox88.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox88.Location = New System.Drawing.Point(133, 83)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(36, 26)
        Me.TextBox88.TabIndex = 83
        '
        'TextBox86
        '
        Me.TextBox86.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox86.Location = New System.Drawing.Point(133, 19)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(36, 26)
        Me.TextBox86.TabIndex = 81
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(383, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(261, 15)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "http://creativecommons.org/licenses/by-sa/4.0/"
        '
        'Labelc1
        '
        Me.Labelc1.AutoSize = True
        Me.Labelc1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelc1.Location = New System.Drawing.Point(340, 167)
        Me.Labelc1.Name = "Labelc1"
        Me.Labelc1.Size = New System.Drawing.Size(561, 15)
        Me.Labelc1.TabIndex = 73
        Me.Labelc1.Text = "Rights: This work is licensed to the public under the Creative Commons Attribution" &
    "-ShareAlike license"
        '
        'CheckRight
        '
        Me.CheckRight.AutoSize = True
        Me.CheckRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckRight.Location = New System.Drawing.Point(311, 176)
        Me.CheckRight.Name = "CheckRight"
        Me.CheckRight.Size = New System.Drawing.Size(15, 14)
        Me.CheckRight.TabIndex = 74
        Me.CheckRight.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(10, 173)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 20)
        Me.Label28.TabIndex = 71
        Me.Label28.Text = "Copyright"
        '
        'TextBoxDescr
        '
        Me.TextBoxDescr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDescr.Location = New System.Drawing.Point(247, 255)
        Me.TextBoxDescr.Name = "TextBoxDescr"
        Me.TextBoxDescr.Size = New System.Drawing.Size(695, 26)
        Me.TextBoxDescr.TabIndex = 76
        '
        'TextBoxArtist
        '
        Me.TextBoxArtist.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxArtist.Location = New System.Drawing.Point(247, 217)
        Me.TextBoxArtist.Name = "TextBoxArtist"
        Me.TextBoxArtist.Size = New System.Drawing.Size(695, 26)
        Me.TextBoxArtist.TabIndex = 75
        '
        'TextBoxBreite
        '
        Me.TextBoxBreite.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBreite.Location = New System.Drawing.Point(247, 68)
        Me.TextBoxBreite.Name = "TextBoxBreite"
        Me.TextBoxBreite.Size = New System.Drawing.Size(77, 26)
        Me.TextBoxBreite.TabIndex = 71
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(10, 258)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(89, 20)
        Me.Label27.TabIndex = 69
        Me.Label27.Text = "Description"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(10, 220)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 20)
        Me.Label26.TabIndex = 67
        Me.Label26.Text = "Artist"
        '
        'CheckDelOrig
        '
        Me.CheckDelOrig.AutoSize = True
        Me.CheckDelOrig.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckDelOrig.Location = New System.Drawing.Point(311, 143)
        Me.CheckDelOrig.Name = "CheckDelOrig"
        Me.CheckDelOrig.Size = New System.Drawing.Size(15, 14)
        Me.CheckDelOrig.TabIndex = 73
        Me.CheckDelOrig.UseVisualStyleBackColor = True
        '
        'CheckDelWork
        '
        Me.CheckDelWork.AutoSize = True
        Me.CheckDelWork.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckDelWork.Location = New System.Drawing.Point(311, 109)
        Me.CheckDelWork.Name = "CheckDelWork"
        Me.CheckDelWork.Size = New System.Drawing.Size(15, 14)
        Me.CheckDelWork.TabIndex = 72
        Me.CheckDelWork.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(10, 140)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(121, 20)
        Me.Label25.TabIndex = 63
        Me.Label25.Text = "Original löschen"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(339, 74)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(127, 20)
        Me.Label23.TabIndex = 62
        Me.Label23.Text = "ExifImageHeight"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label31.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(246, 42)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(71, 20)
        Me.Label31.TabIndex = 60
        Me.Label31.Text = "EXIFTOOL"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(10, 106)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "Arbeit löschen"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 74)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(121, 20)
        Me.Label22.TabIndex = 58
        Me.Label22.Text = "ExifImageWidth"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(10, 42)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 20)
        Me.Label21.TabIndex = 57
        Me.Label21.Text = "EXIFTOOL"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(10, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 20)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Language"
        '
        'ListLanguage
        '
        Me.ListLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListLanguage.FormattingEnabled = True
        Me.ListLanguage.ItemHeight = 20
        Me.ListLanguage.Location = New System.Drawing.Point(247, 8)
        Me.ListLanguage.Name = "ListLanguage"
        Me.ListLanguage.Size = New System.Drawing.Size(193, 24)
        Me.ListLanguage.TabIndex = 70
        '
        'Tab3
        '
        Me.Tab3.Controls.Add(Me.Button30)
        Me.Tab3.Controls.Add(Me.Button39)
        Me.Tab3.Controls.Add(Me.TrackGam)
        Me.Tab3.Controls.Add(Me.TrackK)
        Me.Tab3.Controls.Add(Me.TrackH)
        Me.Tab3.Controls.Add(Me.TrackS)
        Me.Tab3.Controls.Add(Me.TrackB)
        Me.Tab3.Controls.Add(Me.TrackG)
        Me.Tab3.Controls.Add(Me.TrackR)
        Me.Tab3.Controls.Add(Me.Foto4)
        Me.Tab3.Location = New System.Drawing.Point(4, 22)
        Me.Tab3.Name = "Tab3"
        Me.Tab3.Size = New System.Drawing.Size(963, 424)
        Me.Tab3.TabIndex = 3
        Me.Tab3.Text = "Farbe"
        Me.Tab3.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Enabled = False
        Me.Button30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button30.Location = New System.Drawing.Point(813, 14)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(144, 35)
        Me.Button30.TabIndex = 40
        Me.Button30.Text = "Reset"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Enabled = False
        Me.Button39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button39.Location = New System.Drawing.Point(813, 380)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(144, 35)
        Me.Button39.TabIndex = 48
        Me.Button39.Text = "OK"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'TrackGam
        '
        Me.TrackGam.BackColor = System.Drawing.Color.Gray
        Me.TrackGam.LargeChange = 1
        Me.TrackGam.Location = New System.Drawing.Point(813, 330)
        Me.TrackGam.Maximum = 127
        Me.TrackGam.Minimum = -127
        Me.TrackGam.Name = "TrackGam"
        Me.TrackGam.Size = New System.Drawing.Size(144, 45)
        Me.TrackGam.TabIndex = 47
        Me.TrackGam.TickFrequency = 50
        Me.TrackGam.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackK
        '
        Me.TrackK.BackColor = System.Drawing.Color.Silver
        Me.TrackK.LargeChange = 1
        Me.TrackK.Location = New System.Drawing.Point(813, 284)
        Me.TrackK.Maximum = 127
        Me.TrackK.Minimum = -127
        Me.TrackK.Name = "TrackK"
        Me.TrackK.Size = New System.Drawing.Size(144, 45)
        Me.TrackK.TabIndex = 46
        Me.TrackK.TickFrequency = 50
        Me.TrackK.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackH
        '
        Me.TrackH.LargeChange = 1
        Me.TrackH.Location = New System.Drawing.Point(813, 238)
        Me.TrackH.Maximum = 127
        Me.TrackH.Minimum = -127
        Me.TrackH.Name = "TrackH"
        Me.TrackH.Size = New System.Drawing.Size(144, 45)
        Me.TrackH.TabIndex = 45
        Me.TrackH.TickFrequency = 50
        Me.TrackH.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackS
        '
        Me.TrackS.BackColor = System.Drawing.Color.White
        Me.TrackS.LargeChange = 1
        Me.TrackS.Location = New System.Drawing.Point(813, 192)
        Me.TrackS.Maximum = 255
        Me.TrackS.Minimum = -255
        Me.TrackS.Name = "TrackS"
        Me.TrackS.Size = New System.Drawing.Size(144, 45)
        Me.TrackS.TabIndex = 44
        Me.TrackS.TickFrequency = 50
        Me.TrackS.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackB
        '
        Me.TrackB.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TrackB.LargeChange = 1
        Me.TrackB.Location = New System.Drawing.Point(813, 146)
        Me.TrackB.Maximum = 255
        Me.TrackB.Minimum = -255
        Me.TrackB.Name = "TrackB"
        Me.TrackB.Size = New System.Drawing.Size(144, 45)
        Me.TrackB.TabIndex = 43
        Me.TrackB.TickFrequency = 50
        Me.TrackB.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackG
        '
        Me.TrackG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TrackG.LargeChange = 1
        Me.TrackG.Location = New System.Drawing.Point(813, 100)
        Me.TrackG.Maximum = 255
        Me.TrackG.Minimum = -255
        Me.TrackG.Name = "TrackG"
        Me.TrackG.Size = New System.Drawing.Size(144, 45)
        Me.TrackG.TabIndex = 42
        Me.TrackG.TickFrequency = 50
        Me.TrackG.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'TrackR
        '
        Me.TrackR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TrackR.LargeChange = 1
        Me.TrackR.Location = New System.Drawing.Point(813, 54)
        Me.TrackR.Maximum = 255
        Me.TrackR.Minimum = -255
        Me.TrackR.Name = "TrackR"
        Me.TrackR.Size = New System.Drawing.Size(144, 45)
        Me.TrackR.TabIndex = 41
        Me.TrackR.TickFrequency = 50
        Me.TrackR.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Foto4
        '
        Me.Foto4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Foto4.Location = New System.Drawing.Point(7, 14)
        Me.Foto4.Name = "Foto4"
        Me.Foto4.Size = New System.Drawing.Size(800, 400)
        Me.Foto4.TabIndex = 1
        Me.Foto4.TabStop = False
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.Button15)
        Me.Tab1.Controls.Add(Me.Label16)
        Me.Tab1.Controls.Add(Me.CheckSun)
        Me.Tab1.Controls.Add(Me.Button17)
        Me.Tab1.Controls.Add(Me.Button19)
        Me.Tab1.Controls.Add(Me.LabelS3)
        Me.Tab1.Controls.Add(Me.RadioV)
        Me.Tab1.Controls.Add(Me.RadioH)
        Me.Tab1.Controls.Add(Me.LabelS2)
        Me.Tab1.Controls.Add(Me.Button10)
        Me.Tab1.Controls.Add(Me.Foto1)
        Me.Tab1.Controls.Add(Me.Label15)
        Me.Tab1.Controls.Add(Me.Label12)
        Me.Tab1.Controls.Add(Me.Label17)
        Me.Tab1.Location = New System.Drawing.Point(4, 22)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab1.Size = New System.Drawing.Size(963, 424)
        Me.Tab1.TabIndex = 1
        Me.Tab1.Text = "Schieben"
        Me.Tab1.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(813, 231)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(144, 38)
        Me.Button15.TabIndex = 105
        Me.Button15.Text = "Horizont"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(835, 206)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 16)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "Horizont"
        '
        'CheckSun
        '
        Me.CheckSun.AutoSize = True
        Me.CheckSun.Location = New System.Drawing.Point(815, 63)
        Me.CheckSun.Name = "CheckSun"
        Me.CheckSun.Size = New System.Drawing.Size(57, 17)
        Me.CheckSun.TabIndex = 86
        Me.CheckSun.Text = "Sonne"
        Me.CheckSun.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Location = New System.Drawing.Point(813, 285)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(144, 76)
        Me.Button17.TabIndex = 85
        Me.Button17.Text = "Google Maps"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Location = New System.Drawing.Point(813, 375)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(144, 40)
        Me.Button19.TabIndex = 24
        Me.Button19.Text = "OK"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'LabelS3
        '
        Me.LabelS3.AutoSize = True
        Me.LabelS3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelS3.Location = New System.Drawing.Point(870, 165)
        Me.LabelS3.Name = "LabelS3"
        Me.LabelS3.Size = New System.Drawing.Size(38, 20)
        Me.LabelS3.TabIndex = 84
        Me.LabelS3.Text = "0 px"
        '
        'RadioV
        '
        Me.RadioV.AutoSize = True
        Me.RadioV.Location = New System.Drawing.Point(815, 168)
        Me.RadioV.Name = "RadioV"
        Me.RadioV.Size = New System.Drawing.Size(14, 13)
        Me.RadioV.TabIndex = 23
        Me.RadioV.UseVisualStyleBackColor = True
        '
        'RadioH
        '
        Me.RadioH.AutoSize = True
        Me.RadioH.Checked = True
        Me.RadioH.Location = New System.Drawing.Point(815, 117)
        Me.RadioH.Name = "RadioH"
        Me.RadioH.Size = New System.Drawing.Size(14, 13)
        Me.RadioH.TabIndex = 21
        Me.RadioH.TabStop = True
        Me.RadioH.UseVisualStyleBackColor = True
        '
        'LabelS2
        '
        Me.LabelS2.AutoSize = True
        Me.LabelS2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelS2.Location = New System.Drawing.Point(870, 114)
        Me.LabelS2.Name = "LabelS2"
        Me.LabelS2.Size = New System.Drawing.Size(69, 20)
        Me.LabelS2.TabIndex = 68
        Me.LabelS2.Text = "0 px = 0°"
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(813, 13)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(144, 40)
        Me.Button10.TabIndex = 20
        Me.Button10.Text = "Reset"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Foto1
        '
        Me.Foto1.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.Foto1.Location = New System.Drawing.Point(7, 14)
        Me.Foto1.Name = "Foto1"
        Me.Foto1.Size = New System.Drawing.Size(800, 400)
        Me.Foto1.TabIndex = 0
        Me.Foto1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(829, 143)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 55)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "↕"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(821, 91)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 55)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "↔"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(806, 200)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 25)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "←"
        '
        'Tab0
        '
        Me.Tab0.Controls.Add(Me.ResizeResult)
        Me.Tab0.Controls.Add(Me.Button5)
        Me.Tab0.Controls.Add(Me.Button1)
        Me.Tab0.Controls.Add(Me.Button3)
        Me.Tab0.Controls.Add(Me.Button4)
        Me.Tab0.Controls.Add(Me.Button2)
        Me.Tab0.Controls.Add(Me.Todo4)
        Me.Tab0.Controls.Add(Me.Todo3)
        Me.Tab0.Controls.Add(Me.Todo2)
        Me.Tab0.Controls.Add(Me.Todo1)
        Me.Tab0.Controls.Add(Me.TextBox15a)
        Me.Tab0.Controls.Add(Me.TextBox14)
        Me.Tab0.Controls.Add(Me.TextBox15b)
        Me.Tab0.Controls.Add(Me.TextBox12)
        Me.Tab0.Controls.Add(Me.TextBox13)
        Me.Tab0.Controls.Add(Me.TextBox11)
        Me.Tab0.Controls.Add(Me.TextBox9)
        Me.Tab0.Controls.Add(Me.TextBox8)
        Me.Tab0.Controls.Add(Me.TextBox7)
        Me.Tab0.Controls.Add(Me.TextBox6)
        Me.Tab0.Controls.Add(Me.TextBox4)
        Me.Tab0.Controls.Add(Me.TextBox3)
        Me.Tab0.Controls.Add(Me.TextBox2)
        Me.Tab0.Controls.Add(Me.TextBox1)
        Me.Tab0.Controls.Add(Me.Label15a)
        Me.Tab0.Controls.Add(Me.Label14)
        Me.Tab0.Controls.Add(Me.Label15b)
        Me.Tab0.Controls.Add(Me.Label11)
        Me.Tab0.Controls.Add(Me.LabelSV)
        Me.Tab0.Controls.Add(Me.LabelZN)
        Me.Tab0.Controls.Add(Me.LabelQN)
        Me.Tab0.Controls.Add(Me.Label13)
        Me.Tab0.Controls.Add(Me.Label4)
        Me.Tab0.Controls.Add(Me.Label3)
        Me.Tab0.Controls.Add(Me.Label10)
        Me.Tab0.Controls.Add(Me.Label9)
        Me.Tab0.Controls.Add(Me.Label8)
        Me.Tab0.Controls.Add(Me.Label7)
        Me.Tab0.Controls.Add(Me.Label6)
        Me.Tab0.Controls.Add(Me.Label2)
        Me.Tab0.Controls.Add(Me.Label1)
        Me.Tab0.Location = New System.Drawing.Point(4, 22)
        Me.Tab0.Name = "Tab0"
        Me.Tab0.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab0.Size = New System.Drawing.Size(963, 424)
        Me.Tab0.TabIndex = 0
        Me.Tab0.Text = "EXIF"
        Me.Tab0.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(675, 231)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(237, 58)
        Me.Button5.TabIndex = 81
        Me.Button5.Text = "Korr"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(674, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(237, 58)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "EXIF-Quelle lesen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(675, 295)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(237, 58)
        Me.Button3.TabIndex = 17
        Me.Button3.Text = "Model = RICOH THETA S"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(674, 358)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(237, 59)
        Me.Button4.TabIndex = 18
        Me.Button4.Text = "Zielpanorama schreiben"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(674, 103)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(237, 58)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "Zielpanorama wählen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Todo4
        '
        Me.Todo4.AutoSize = True
        Me.Todo4.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Todo4.ForeColor = System.Drawing.Color.Red
        Me.Todo4.Location = New System.Drawing.Point(912, 370)
        Me.Todo4.Name = "Todo4"
        Me.Todo4.Size = New System.Drawing.Size(36, 36)
        Me.Todo4.TabIndex = 80
        Me.Todo4.Tag = "ûüï"
        Me.Todo4.Text = "û"
        '
        'Todo3
        '
        Me.Todo3.AutoSize = True
        Me.Todo3.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Todo3.ForeColor = System.Drawing.Color.Red
        Me.Todo3.Location = New System.Drawing.Point(913, 306)
        Me.Todo3.Name = "Todo3"
        Me.Todo3.Size = New System.Drawing.Size(36, 36)
        Me.Todo3.TabIndex = 79
        Me.Todo3.Tag = "ûüï"
        Me.Todo3.Text = "û"
        '
        'Todo2
        '
        Me.Todo2.AutoSize = True
        Me.Todo2.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Todo2.ForeColor = System.Drawing.Color.Red
        Me.Todo2.Location = New System.Drawing.Point(912, 114)
        Me.Todo2.Name = "Todo2"
        Me.Todo2.Size = New System.Drawing.Size(36, 36)
        Me.Todo2.TabIndex = 78
        Me.Todo2.Tag = "ûüï"
        Me.Todo2.Text = "û"
        '
        'Todo1
        '
        Me.Todo1.AutoSize = True
        Me.Todo1.Font = New System.Drawing.Font("Wingdings", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Todo1.ForeColor = System.Drawing.Color.Blue
        Me.Todo1.Location = New System.Drawing.Point(913, 16)
        Me.Todo1.Name = "Todo1"
        Me.Todo1.Size = New System.Drawing.Size(45, 36)
        Me.Todo1.TabIndex = 77
        Me.Todo1.Tag = ""
        Me.Todo1.Text = "ï"
        '
        'TextBox15a
        '
        Me.TextBox15a.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox15a.Location = New System.Drawing.Point(151, 358)
        Me.TextBox15a.Name = "TextBox15a"
        Me.TextBox15a.Size = New System.Drawing.Size(515, 26)
        Me.TextBox15a.TabIndex = 13
        '
        'TextBox14
        '
        Me.TextBox14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(151, 327)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(515, 26)
        Me.TextBox14.TabIndex = 12
        '
        'TextBox15b
        '
        Me.TextBox15b.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox15b.Location = New System.Drawing.Point(151, 390)
        Me.TextBox15b.Name = "TextBox15b"
        Me.TextBox15b.Size = New System.Drawing.Size(515, 26)
        Me.TextBox15b.TabIndex = 14
        '
        'TextBox12
        '
        Me.TextBox12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(151, 263)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(515, 26)
        Me.TextBox12.TabIndex = 10
        '
        'TextBox13
        '
        Me.TextBox13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(151, 295)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(515, 26)
        Me.TextBox13.TabIndex = 11
        '
        'TextBox11
        '
        Me.TextBox11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(151, 231)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(515, 26)
        Me.TextBox11.TabIndex = 9
        '
        'TextBox9
        '
        Me.TextBox9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(151, 199)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(515, 26)
        Me.TextBox9.TabIndex = 8
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(151, 167)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(515, 26)
        Me.TextBox8.TabIndex = 7
        '
        'TextBox7
        '
        Me.TextBox7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(151, 135)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(515, 26)
        Me.TextBox7.TabIndex = 6
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(151, 103)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(515, 26)
        Me.TextBox6.TabIndex = 5
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(511, 71)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(155, 26)
        Me.TextBox4.TabIndex = 4
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(151, 70)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(155, 26)
        Me.TextBox3.TabIndex = 3
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(151, 38)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(515, 26)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(151, 6)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(515, 26)
        Me.TextBox1.TabIndex = 1
        '
        'Label15a
        '
        Me.Label15a.AutoSize = True
        Me.Label15a.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15a.Location = New System.Drawing.Point(5, 361)
        Me.Label15a.Name = "Label15a"
        Me.Label15a.Size = New System.Drawing.Size(46, 20)
        Me.Label15a.TabIndex = 75
        Me.Label15a.Text = "Artist"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 330)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 20)
        Me.Label14.TabIndex = 73
        Me.Label14.Text = "FileCreationTime"
        '
        'Label15b
        '
        Me.Label15b.AutoSize = True
        Me.Label15b.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15b.Location = New System.Drawing.Point(5, 393)
        Me.Label15b.Name = "Label15b"
        Me.Label15b.Size = New System.Drawing.Size(134, 20)
        Me.Label15b.TabIndex = 71
        Me.Label15b.Text = "ImageDescription"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 266)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 20)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "GPSAltitude"
        '
        'LabelSV
        '
        Me.LabelSV.AutoSize = True
        Me.LabelSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSV.Location = New System.Drawing.Point(673, 202)
        Me.LabelSV.Name = "LabelSV"
        Me.LabelSV.Size = New System.Drawing.Size(0, 20)
        Me.LabelSV.TabIndex = 66
        '
        'LabelZN
        '
        Me.LabelZN.AutoSize = True
        Me.LabelZN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZN.Location = New System.Drawing.Point(673, 170)
        Me.LabelZN.Name = "LabelZN"
        Me.LabelZN.Size = New System.Drawing.Size(0, 20)
        Me.LabelZN.TabIndex = 64
        '
        'LabelQN
        '
        Me.LabelQN.AutoSize = True
        Me.LabelQN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQN.Location = New System.Drawing.Point(679, 74)
        Me.LabelQN.Name = "LabelQN"
        Me.LabelQN.Size = New System.Drawing.Size(0, 20)
        Me.LabelQN.TabIndex = 63
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(5, 298)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(129, 20)
        Me.Label13.TabIndex = 59
        Me.Label13.Text = "FileCreationDate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(376, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 20)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "ExifImageHeight"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 20)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "ExifImageWidth"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 234)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 20)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "GPSAltitudeRef"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 202)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 20)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "GPSLongitude"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "GPSLongitudeRef"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 20)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "GPSLatitude"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 20)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "GPSLatitudeRef"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 20)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Model"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 20)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Make"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.Tab0)
        Me.TabControl.Controls.Add(Me.Tab1)
        Me.TabControl.Controls.Add(Me.Tab2)
        Me.TabControl.Controls.Add(Me.Tab5)
        Me.TabControl.Controls.Add(Me.Tab3)
        Me.TabControl.Controls.Add(Me.Tab4)
        Me.TabControl.Controls.Add(Me.Tab8)
        Me.TabControl.Controls.Add(Me.Tab9)
        Me.TabControl.Location = New System.Drawing.Point(-2, 2)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(971, 450)
        Me.TabControl.TabIndex = 34
        '
        'Tab2
        '
        Me.Tab2.Controls.Add(Me.BlauPanel)
        Me.Tab2.Controls.Add(Me.Button23)
        Me.Tab2.Controls.Add(Me.Panel3)
        Me.Tab2.Controls.Add(Me.Panel2)
        Me.Tab2.Controls.Add(Me.Panel1)
        Me.Tab2.Controls.Add(Me.TrackBar3)
        Me.Tab2.Controls.Add(Me.CheckSkyFarb)
        Me.Tab2.Controls.Add(Me.CheckSkyOben)
        Me.Tab2.Controls.Add(Me.Button25)
        Me.Tab2.Controls.Add(Me.TrackBar2)
        Me.Tab2.Controls.Add(Me.TrackBar1)
        Me.Tab2.Controls.Add(Me.Button24)
        Me.Tab2.Controls.Add(Me.Foto2)
        Me.Tab2.Controls.Add(Me.Button29)
        Me.Tab2.Controls.Add(Me.Button20)
        Me.Tab2.Location = New System.Drawing.Point(4, 22)
        Me.Tab2.Name = "Tab2"
        Me.Tab2.Size = New System.Drawing.Size(963, 424)
        Me.Tab2.TabIndex = 4
        Me.Tab2.Text = "Himmel"
        Me.Tab2.UseVisualStyleBackColor = True
        '
        'BlauPanel
        '
        Me.BlauPanel.BackgroundImage = CType(resources.GetObject("BlauPanel.BackgroundImage"), System.Drawing.Image)
        Me.BlauPanel.Controls.Add(Me.PictureBlau)
        Me.BlauPanel.Controls.Add(Me.TrackBlauTon)
        Me.BlauPanel.Controls.Add(Me.TrackBlauSatt)
        Me.BlauPanel.Controls.Add(Me.TrackBlauHell)
        Me.BlauPanel.Location = New System.Drawing.Point(813, 131)
        Me.BlauPanel.Name = "BlauPanel"
        Me.BlauPanel.Size = New System.Drawing.Size(145, 238)
        Me.BlauPanel.TabIndex = 105
        Me.BlauPanel.Visible = False
        '
        'PictureBlau
        '
        Me.PictureBlau.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBlau.Location = New System.Drawing.Point(6, 5)
        Me.PictureBlau.Name = "PictureBlau"
        Me.PictureBlau.Size = New System.Drawing.Size(133, 32)
        Me.PictureBlau.TabIndex = 41
        Me.PictureBlau.TabStop = False
        '
        'TrackBlauTon
        '
        Me.TrackBlauTon.Location = New System.Drawing.Point(0, 77)
        Me.TrackBlauTon.Maximum = 50
        Me.TrackBlauTon.Minimum = -100
        Me.TrackBlauTon.Name = "TrackBlauTon"
        Me.TrackBlauTon.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBlauTon.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBlauTon.RightToLeftLayout = True
        Me.TrackBlauTon.Size = New System.Drawing.Size(45, 121)
        Me.TrackBlauTon.TabIndex = 38
        Me.TrackBlauTon.TickFrequency = 40
        '
        'TrackBlauSatt
        '
        Me.TrackBlauSatt.Location = New System.Drawing.Point(100, 77)
        Me.TrackBlauSatt.Maximum = 0
        Me.TrackBlauSatt.Minimum = -100
        Me.TrackBlauSatt.Name = "TrackBlauSatt"
        Me.TrackBlauSatt.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBlauSatt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBlauSatt.RightToLeftLayout = True
        Me.TrackBlauSatt.Size = New System.Drawing.Size(45, 121)
        Me.TrackBlauSatt.TabIndex = 40
        Me.TrackBlauSatt.TickFrequency = 40
        '
        'TrackBlauHell
        '
        Me.TrackBlauHell.Location = New System.Drawing.Point(50, 77)
        Me.TrackBlauHell.Maximum = 100
        Me.TrackBlauHell.Minimum = -100
        Me.TrackBlauHell.Name = "TrackBlauHell"
        Me.TrackBlauHell.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBlauHell.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBlauHell.RightToLeftLayout = True
        Me.TrackBlauHell.Size = New System.Drawing.Size(45, 121)
        Me.TrackBlauHell.TabIndex = 39
        Me.TrackBlauHell.TickFrequency = 40
        '
        'Button23
        '
        Me.Button23.Enabled = False
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.Location = New System.Drawing.Point(813, 59)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(144, 30)
        Me.Button23.TabIndex = 104
        Me.Button23.Text = "Himmelfarbe"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Fuchsia
        Me.Panel3.Location = New System.Drawing.Point(894, 212)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(2, 31)
        Me.Panel3.TabIndex = 103
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Fuchsia
        Me.Panel2.Location = New System.Drawing.Point(946, 213)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(2, 31)
        Me.Panel2.TabIndex = 102
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(820, 189)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2, 54)
        Me.Panel1.TabIndex = 101
        '
        'TrackBar3
        '
        Me.TrackBar3.LargeChange = 1
        Me.TrackBar3.Location = New System.Drawing.Point(811, 249)
        Me.TrackBar3.Maximum = 398
        Me.TrackBar3.Minimum = 5
        Me.TrackBar3.Name = "TrackBar3"
        Me.TrackBar3.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TrackBar3.RightToLeftLayout = True
        Me.TrackBar3.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar3.TabIndex = 35
        Me.TrackBar3.TickFrequency = 40
        Me.TrackBar3.Value = 300
        '
        'CheckSkyFarb
        '
        Me.CheckSkyFarb.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CheckSkyFarb.AutoSize = True
        Me.CheckSkyFarb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckSkyFarb.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSkyFarb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckSkyFarb.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckSkyFarb.Location = New System.Drawing.Point(821, 190)
        Me.CheckSkyFarb.Name = "CheckSkyFarb"
        Me.CheckSkyFarb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSkyFarb.Size = New System.Drawing.Size(131, 22)
        Me.CheckSkyFarb.TabIndex = 34
        Me.CheckSkyFarb.Text = "CheckSkyFarb"
        Me.CheckSkyFarb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckSkyFarb.UseVisualStyleBackColor = True
        '
        'CheckSkyOben
        '
        Me.CheckSkyOben.AutoSize = True
        Me.CheckSkyOben.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSkyOben.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckSkyOben.Location = New System.Drawing.Point(815, 166)
        Me.CheckSkyOben.Name = "CheckSkyOben"
        Me.CheckSkyOben.Size = New System.Drawing.Size(136, 22)
        Me.CheckSkyOben.TabIndex = 33
        Me.CheckSkyOben.Text = "CheckSkyOben"
        Me.CheckSkyOben.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Enabled = False
        Me.Button25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button25.Location = New System.Drawing.Point(813, 131)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(144, 30)
        Me.Button25.TabIndex = 32
        Me.Button25.Text = "auto"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TrackBar2
        '
        Me.TrackBar2.LargeChange = 1
        Me.TrackBar2.Location = New System.Drawing.Point(911, 249)
        Me.TrackBar2.Maximum = 385
        Me.TrackBar2.Minimum = 5
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar2.RightToLeftLayout = True
        Me.TrackBar2.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar2.TabIndex = 37
        Me.TrackBar2.TickFrequency = 40
        Me.TrackBar2.Value = 250
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 1
        Me.TrackBar1.Location = New System.Drawing.Point(861, 249)
        Me.TrackBar1.Maximum = 395
        Me.TrackBar1.Minimum = 15
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar1.RightToLeftLayout = True
        Me.TrackBar1.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar1.TabIndex = 36
        Me.TrackBar1.TickFrequency = 40
        Me.TrackBar1.Value = 350
        '
        'Button24
        '
        Me.Button24.Enabled = False
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.Location = New System.Drawing.Point(813, 95)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(144, 30)
        Me.Button24.TabIndex = 31
        Me.Button24.Text = "Himmelfarbe"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Foto2
        '
        Me.Foto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Foto2.Location = New System.Drawing.Point(7, 14)
        Me.Foto2.Name = "Foto2"
        Me.Foto2.Size = New System.Drawing.Size(800, 400)
        Me.Foto2.TabIndex = 96
        Me.Foto2.TabStop = False
        '
        'Button29
        '
        Me.Button29.Enabled = False
        Me.Button29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button29.Location = New System.Drawing.Point(813, 375)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(144, 40)
        Me.Button29.TabIndex = 38
        Me.Button29.Text = "OK"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Enabled = False
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(813, 13)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(144, 40)
        Me.Button20.TabIndex = 30
        Me.Button20.Text = "Reset"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Tab5
        '
        Me.Tab5.Controls.Add(Me.Button54)
        Me.Tab5.Controls.Add(Me.BraunPanel)
        Me.Tab5.Controls.Add(Me.Button53)
        Me.Tab5.Controls.Add(Me.Panel5)
        Me.Tab5.Controls.Add(Me.Panel6)
        Me.Tab5.Controls.Add(Me.Panel7)
        Me.Tab5.Controls.Add(Me.TrackBar7)
        Me.Tab5.Controls.Add(Me.CheckEarthFarb)
        Me.Tab5.Controls.Add(Me.CheckEarthUnten)
        Me.Tab5.Controls.Add(Me.Button55)
        Me.Tab5.Controls.Add(Me.TrackBar9)
        Me.Tab5.Controls.Add(Me.TrackBar8)
        Me.Tab5.Controls.Add(Me.Foto3)
        Me.Tab5.Controls.Add(Me.Button59)
        Me.Tab5.Controls.Add(Me.Button50)
        Me.Tab5.Location = New System.Drawing.Point(4, 22)
        Me.Tab5.Name = "Tab5"
        Me.Tab5.Size = New System.Drawing.Size(963, 424)
        Me.Tab5.TabIndex = 7
        Me.Tab5.Text = "Erd"
        Me.Tab5.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Enabled = False
        Me.Button54.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button54.Location = New System.Drawing.Point(813, 95)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(144, 30)
        Me.Button54.TabIndex = 120
        Me.Button54.Text = "Grundfarbe"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'BraunPanel
        '
        Me.BraunPanel.BackgroundImage = CType(resources.GetObject("BraunPanel.BackgroundImage"), System.Drawing.Image)
        Me.BraunPanel.Controls.Add(Me.PictureBraun)
        Me.BraunPanel.Controls.Add(Me.TrackBraunTon)
        Me.BraunPanel.Controls.Add(Me.TrackBraunSatt)
        Me.BraunPanel.Controls.Add(Me.TrackBraunHell)
        Me.BraunPanel.Location = New System.Drawing.Point(813, 131)
        Me.BraunPanel.Name = "BraunPanel"
        Me.BraunPanel.Size = New System.Drawing.Size(145, 238)
        Me.BraunPanel.TabIndex = 119
        Me.BraunPanel.Visible = False
        '
        'PictureBraun
        '
        Me.PictureBraun.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBraun.Location = New System.Drawing.Point(6, 5)
        Me.PictureBraun.Name = "PictureBraun"
        Me.PictureBraun.Size = New System.Drawing.Size(133, 32)
        Me.PictureBraun.TabIndex = 45
        Me.PictureBraun.TabStop = False
        '
        'TrackBraunTon
        '
        Me.TrackBraunTon.Location = New System.Drawing.Point(0, 77)
        Me.TrackBraunTon.Maximum = 359
        Me.TrackBraunTon.Name = "TrackBraunTon"
        Me.TrackBraunTon.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBraunTon.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBraunTon.RightToLeftLayout = True
        Me.TrackBraunTon.Size = New System.Drawing.Size(45, 121)
        Me.TrackBraunTon.TabIndex = 42
        Me.TrackBraunTon.TickFrequency = 40
        Me.TrackBraunTon.Value = 300
        '
        'TrackBraunSatt
        '
        Me.TrackBraunSatt.Location = New System.Drawing.Point(100, 77)
        Me.TrackBraunSatt.Maximum = 0
        Me.TrackBraunSatt.Minimum = -100
        Me.TrackBraunSatt.Name = "TrackBraunSatt"
        Me.TrackBraunSatt.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBraunSatt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBraunSatt.RightToLeftLayout = True
        Me.TrackBraunSatt.Size = New System.Drawing.Size(45, 121)
        Me.TrackBraunSatt.TabIndex = 44
        Me.TrackBraunSatt.TickFrequency = 40
        '
        'TrackBraunHell
        '
        Me.TrackBraunHell.Location = New System.Drawing.Point(50, 77)
        Me.TrackBraunHell.Maximum = 100
        Me.TrackBraunHell.Minimum = -100
        Me.TrackBraunHell.Name = "TrackBraunHell"
        Me.TrackBraunHell.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBraunHell.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBraunHell.RightToLeftLayout = True
        Me.TrackBraunHell.Size = New System.Drawing.Size(45, 121)
        Me.TrackBraunHell.TabIndex = 43
        Me.TrackBraunHell.TickFrequency = 40
        '
        'Button53
        '
        Me.Button53.Enabled = False
        Me.Button53.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button53.Location = New System.Drawing.Point(813, 59)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(144, 30)
        Me.Button53.TabIndex = 118
        Me.Button53.Text = "Grundfarbe"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Fuchsia
        Me.Panel5.Location = New System.Drawing.Point(893, 211)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(2, 31)
        Me.Panel5.TabIndex = 117
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Fuchsia
        Me.Panel6.Location = New System.Drawing.Point(945, 212)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(2, 31)
        Me.Panel6.TabIndex = 116
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel7.Location = New System.Drawing.Point(819, 188)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(2, 54)
        Me.Panel7.TabIndex = 115
        '
        'TrackBar7
        '
        Me.TrackBar7.LargeChange = 1
        Me.TrackBar7.Location = New System.Drawing.Point(811, 249)
        Me.TrackBar7.Maximum = 398
        Me.TrackBar7.Minimum = 5
        Me.TrackBar7.Name = "TrackBar7"
        Me.TrackBar7.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TrackBar7.RightToLeftLayout = True
        Me.TrackBar7.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar7.TabIndex = 110
        Me.TrackBar7.TickFrequency = 40
        Me.TrackBar7.Value = 100
        '
        'CheckEarthFarb
        '
        Me.CheckEarthFarb.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CheckEarthFarb.AutoSize = True
        Me.CheckEarthFarb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckEarthFarb.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEarthFarb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckEarthFarb.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckEarthFarb.Location = New System.Drawing.Point(844, 190)
        Me.CheckEarthFarb.Name = "CheckEarthFarb"
        Me.CheckEarthFarb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckEarthFarb.Size = New System.Drawing.Size(108, 22)
        Me.CheckEarthFarb.TabIndex = 109
        Me.CheckEarthFarb.Text = "CheckBox1"
        Me.CheckEarthFarb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckEarthFarb.UseVisualStyleBackColor = True
        '
        'CheckEarthUnten
        '
        Me.CheckEarthUnten.AutoSize = True
        Me.CheckEarthUnten.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEarthUnten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckEarthUnten.Location = New System.Drawing.Point(815, 166)
        Me.CheckEarthUnten.Name = "CheckEarthUnten"
        Me.CheckEarthUnten.Size = New System.Drawing.Size(108, 22)
        Me.CheckEarthUnten.TabIndex = 108
        Me.CheckEarthUnten.Text = "CheckBox2"
        Me.CheckEarthUnten.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Enabled = False
        Me.Button55.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button55.Location = New System.Drawing.Point(813, 131)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(144, 30)
        Me.Button55.TabIndex = 107
        Me.Button55.Text = "auto"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'TrackBar9
        '
        Me.TrackBar9.LargeChange = 1
        Me.TrackBar9.Location = New System.Drawing.Point(911, 249)
        Me.TrackBar9.Maximum = 285
        Me.TrackBar9.Minimum = 5
        Me.TrackBar9.Name = "TrackBar9"
        Me.TrackBar9.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar9.RightToLeftLayout = True
        Me.TrackBar9.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar9.TabIndex = 112
        Me.TrackBar9.TickFrequency = 40
        Me.TrackBar9.Value = 50
        '
        'TrackBar8
        '
        Me.TrackBar8.LargeChange = 1
        Me.TrackBar8.Location = New System.Drawing.Point(861, 249)
        Me.TrackBar8.Maximum = 295
        Me.TrackBar8.Minimum = 15
        Me.TrackBar8.Name = "TrackBar8"
        Me.TrackBar8.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar8.RightToLeftLayout = True
        Me.TrackBar8.Size = New System.Drawing.Size(45, 120)
        Me.TrackBar8.TabIndex = 111
        Me.TrackBar8.TickFrequency = 40
        Me.TrackBar8.Value = 150
        '
        'Foto3
        '
        Me.Foto3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Foto3.Location = New System.Drawing.Point(7, 14)
        Me.Foto3.Name = "Foto3"
        Me.Foto3.Size = New System.Drawing.Size(800, 400)
        Me.Foto3.TabIndex = 114
        Me.Foto3.TabStop = False
        '
        'Button59
        '
        Me.Button59.Enabled = False
        Me.Button59.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button59.Location = New System.Drawing.Point(813, 375)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(144, 40)
        Me.Button59.TabIndex = 113
        Me.Button59.Text = "OK"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Enabled = False
        Me.Button50.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button50.Location = New System.Drawing.Point(813, 13)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(144, 40)
        Me.Button50.TabIndex = 106
        Me.Button50.Text = "Reset"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Tab4
        '
        Me.Tab4.Controls.Add(Me.LabelER)
        Me.Tab4.Controls.Add(Me.Button47)
        Me.Tab4.Controls.Add(Me.Button43)
        Me.Tab4.Controls.Add(Me.Button42)
        Me.Tab4.Controls.Add(Me.Button40)
        Me.Tab4.Controls.Add(Me.Button49)
        Me.Tab4.Controls.Add(Me.Foto5)
        Me.Tab4.Location = New System.Drawing.Point(4, 22)
        Me.Tab4.Name = "Tab4"
        Me.Tab4.Size = New System.Drawing.Size(963, 424)
        Me.Tab4.TabIndex = 6
        Me.Tab4.Text = "Unscharf"
        Me.Tab4.UseVisualStyleBackColor = True
        '
        'LabelER
        '
        Me.LabelER.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LabelER.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelER.Location = New System.Drawing.Point(813, 97)
        Me.LabelER.Name = "LabelER"
        Me.LabelER.Size = New System.Drawing.Size(144, 34)
        Me.LabelER.TabIndex = 87
        Me.LabelER.Text = "0 / 0"
        Me.LabelER.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button47
        '
        Me.Button47.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button47.Location = New System.Drawing.Point(813, 292)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(144, 51)
        Me.Button47.TabIndex = 53
        Me.Button47.Text = "löschen"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button43.Location = New System.Drawing.Point(813, 202)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(144, 51)
        Me.Button43.TabIndex = 52
        Me.Button43.Text = "Neues Rechteck"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button42.Location = New System.Drawing.Point(813, 145)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(144, 51)
        Me.Button42.TabIndex = 51
        Me.Button42.Text = "Neue Ellipse"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Enabled = False
        Me.Button40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button40.Location = New System.Drawing.Point(813, 14)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(144, 35)
        Me.Button40.TabIndex = 50
        Me.Button40.Text = "Reset"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Enabled = False
        Me.Button49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button49.Location = New System.Drawing.Point(813, 380)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(144, 35)
        Me.Button49.TabIndex = 54
        Me.Button49.Text = "OK"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Foto5
        '
        Me.Foto5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Foto5.Location = New System.Drawing.Point(7, 14)
        Me.Foto5.Name = "Foto5"
        Me.Foto5.Size = New System.Drawing.Size(800, 400)
        Me.Foto5.TabIndex = 2
        Me.Foto5.TabStop = False
        '
        'Tab8
        '
        Me.Tab8.Controls.Add(Me.ToDoList)
        Me.Tab8.Location = New System.Drawing.Point(4, 22)
        Me.Tab8.Name = "Tab8"
        Me.Tab8.Size = New System.Drawing.Size(963, 424)
        Me.Tab8.TabIndex = 5
        Me.Tab8.Text = "ToDo"
        Me.Tab8.UseVisualStyleBackColor = True
        '
        'ToDoList
        '
        Me.ToDoList.FormattingEnabled = True
        Me.ToDoList.Location = New System.Drawing.Point(6, 8)
        Me.ToDoList.Name = "ToDoList"
        Me.ToDoList.Size = New System.Drawing.Size(777, 407)
        Me.ToDoList.TabIndex = 97
        '
        'Status
        '
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusStatus, Me.StatusBitmap, Me.StatusDir, Me.StatusFile})
        Me.Status.Location = New System.Drawing.Point(0, 453)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(967, 22)
        Me.Status.Stretch = False
        Me.Status.TabIndex = 35
        '
        'StatusStatus
        '
        Me.StatusStatus.AutoSize = False
        Me.StatusStatus.Name = "StatusStatus"
        Me.StatusStatus.Size = New System.Drawing.Size(200, 17)
        Me.StatusStatus.Text = "Status"
        Me.StatusStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBitmap
        '
        Me.StatusBitmap.AutoSize = False
        Me.StatusBitmap.Name = "StatusBitmap"
        Me.StatusBitmap.Size = New System.Drawing.Size(150, 17)
        Me.StatusBitmap.Text = "Bitmap"
        Me.StatusBitmap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusDir
        '
        Me.StatusDir.AutoSize = False
        Me.StatusDir.Name = "StatusDir"
        Me.StatusDir.Size = New System.Drawing.Size(250, 17)
        Me.StatusDir.Text = "Dir"
        Me.StatusDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusFile
        '
        Me.StatusFile.AutoSize = False
        Me.StatusFile.Name = "StatusFile"
        Me.StatusFile.Size = New System.Drawing.Size(300, 17)
        Me.StatusFile.Text = "File"
        Me.StatusFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ErrorPanel
        '
        Me.ErrorPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ErrorPanel.Controls.Add(Me.PanelBlur)
        Me.ErrorPanel.Controls.Add(Me.PanelSuccess)
        Me.ErrorPanel.Controls.Add(Me.PanelTodo)
        Me.ErrorPanel.Controls.Add(Me.ErrorLabel)
        Me.ErrorPanel.Controls.Add(Me.StayButton)
        Me.ErrorPanel.Controls.Add(Me.DiscButton)
        Me.ErrorPanel.Location = New System.Drawing.Point(203, 192)
        Me.ErrorPanel.Name = "ErrorPanel"
        Me.ErrorPanel.Size = New System.Drawing.Size(438, 87)
        Me.ErrorPanel.TabIndex = 96
        Me.ErrorPanel.Visible = False
        '
        'PanelBlur
        '
        Me.PanelBlur.BackColor = System.Drawing.Color.Blue
        Me.PanelBlur.Location = New System.Drawing.Point(8, 44)
        Me.PanelBlur.Name = "PanelBlur"
        Me.PanelBlur.Size = New System.Drawing.Size(195, 18)
        Me.PanelBlur.TabIndex = 7
        '
        'PanelSuccess
        '
        Me.PanelSuccess.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PanelSuccess.Location = New System.Drawing.Point(8, 44)
        Me.PanelSuccess.Name = "PanelSuccess"
        Me.PanelSuccess.Size = New System.Drawing.Size(195, 36)
        Me.PanelSuccess.TabIndex = 6
        '
        'PanelTodo
        '
        Me.PanelTodo.BackColor = System.Drawing.Color.Red
        Me.PanelTodo.Location = New System.Drawing.Point(8, 44)
        Me.PanelTodo.Name = "PanelTodo"
        Me.PanelTodo.Size = New System.Drawing.Size(423, 36)
        Me.PanelTodo.TabIndex = 5
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.Location = New System.Drawing.Point(11, 11)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(83, 22)
        Me.ErrorLabel.TabIndex = 4
        Me.ErrorLabel.Text = "Label99"
        '
        'StayButton
        '
        Me.StayButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StayButton.Location = New System.Drawing.Point(222, 44)
        Me.StayButton.Name = "StayButton"
        Me.StayButton.Size = New System.Drawing.Size(209, 36)
        Me.StayButton.TabIndex = 3
        Me.StayButton.Text = "bleiben"
        Me.StayButton.UseVisualStyleBackColor = True
        '
        'DiscButton
        '
        Me.DiscButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiscButton.Location = New System.Drawing.Point(7, 44)
        Me.DiscButton.Name = "DiscButton"
        Me.DiscButton.Size = New System.Drawing.Size(209, 36)
        Me.DiscButton.TabIndex = 2
        Me.DiscButton.Text = "Verwerfen"
        Me.DiscButton.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBox1.Location = New System.Drawing.Point(6, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(133, 32)
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'TrackBar4
        '
        Me.TrackBar4.Location = New System.Drawing.Point(0, 77)
        Me.TrackBar4.Maximum = 50
        Me.TrackBar4.Minimum = -100
        Me.TrackBar4.Name = "TrackBar4"
        Me.TrackBar4.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar4.RightToLeftLayout = True
        Me.TrackBar4.Size = New System.Drawing.Size(45, 121)
        Me.TrackBar4.TabIndex = 38
        Me.TrackBar4.TickFrequency = 40
        '
        'TrackBar5
        '
        Me.TrackBar5.Location = New System.Drawing.Point(100, 77)
        Me.TrackBar5.Maximum = 0
        Me.TrackBar5.Minimum = -100
        Me.TrackBar5.Name = "TrackBar5"
        Me.TrackBar5.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar5.RightToLeftLayout = True
        Me.TrackBar5.Size = New System.Drawing.Size(45, 121)
        Me.TrackBar5.TabIndex = 40
        Me.TrackBar5.TickFrequency = 40
        '
        'TrackBar6
        '
        Me.TrackBar6.Location = New System.Drawing.Point(50, 77)
        Me.TrackBar6.Maximum = 100
        Me.TrackBar6.Minimum = -100
        Me.TrackBar6.Name = "TrackBar6"
        Me.TrackBar6.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBar6.RightToLeftLayout = True
        Me.TrackBar6.Size = New System.Drawing.Size(45, 121)
        Me.TrackBar6.TabIndex = 39
        Me.TrackBar6.TickFrequency = 40
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Controls.Add(Me.PictureBox1)
        Me.Panel4.Controls.Add(Me.TrackBar4)
        Me.Panel4.Controls.Add(Me.TrackBar5)
        Me.Panel4.Controls.Add(Me.TrackBar6)
        Me.Panel4.Location = New System.Drawing.Point(644, 129)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(145, 238)
        Me.Panel4.TabIndex = 119
        Me.Panel4.Visible = False
        '
        'ResizeResult
        '
        Me.ResizeResult.AutoSize = True
        Me.ResizeResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResizeResult.Location = New System.Drawing.Point(677, 74)
        Me.ResizeResult.Name = "ResizeResult"
        Me.ResizeResult.Size = New System.Drawing.Size(108, 20)
        Me.ResizeResult.TabIndex = 82
        Me.ResizeResult.Text = "Resize Result"
        Me.ResizeResult.Visible = False
        '
        'MiriDex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(967, 475)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.ErrorPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MiriDex"
        Me.Text = "Mibelio's Panorama Program"
        Me.Tab9.ResumeLayout(False)
        Me.Tab9.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Tab3.ResumeLayout(False)
        Me.Tab3.PerformLayout()
        CType(Me.TrackGam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Foto4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        CType(Me.Foto1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab0.ResumeLayout(False)
        Me.Tab0.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.Tab2.ResumeLayout(False)
        Me.Tab2.PerformLayout()
        Me.BlauPanel.ResumeLayout(False)
        Me.BlauPanel.PerformLayout()
        CType(Me.PictureBlau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBlauTon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBlauSatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBlauHell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Foto2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab5.ResumeLayout(False)
        Me.Tab5.PerformLayout()
        Me.BraunPanel.ResumeLayout(False)
        Me.BraunPanel.PerformLayout()
        CType(Me.PictureBraun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBraunTon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBraunSatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBraunHell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Foto3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab4.ResumeLayout(False)
        CType(Me.Foto5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab8.ResumeLayout(False)
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.ErrorPanel.ResumeLayout(False)
        Me.ErrorPanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
