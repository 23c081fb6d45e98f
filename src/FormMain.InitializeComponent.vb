Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "

    '''<summary>
    ''' デザイナ サポートに必要なメソッドです。
    ''' このメソッドの内容をコード エディタで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormMain))
        Me.Pic4 = New System.Windows.Forms.PictureBox()
        Me.Pic5 = New System.Windows.Forms.PictureBox()
        Me.Pic10 = New System.Windows.Forms.PictureBox()
        Me.Pic9 = New System.Windows.Forms.PictureBox()
        Me.Pic8 = New System.Windows.Forms.PictureBox()
        Me.Pic7 = New System.Windows.Forms.PictureBox()
        Me.Pic6 = New System.Windows.Forms.PictureBox()
        Me.Pic3 = New System.Windows.Forms.PictureBox()
        Me.Pic2 = New System.Windows.Forms.PictureBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextExif1 = New System.Windows.Forms.TextBox()
        Me.Sp1 = New System.Windows.Forms.Splitter()
        Me.TextComment1 = New System.Windows.Forms.TextBox()
        Me.PanelMenu = New System.Windows.Forms.Panel()
        Me.BtnPset = New System.Windows.Forms.Button()
        Me.CheckP = New System.Windows.Forms.CheckBox()
        Me.CheckB = New System.Windows.Forms.CheckBox()
        Me.PanelIn = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelTrack = New System.Windows.Forms.Label()
        Me.BtnUsiro = New System.Windows.Forms.Button()
        Me.BtmMae = New System.Windows.Forms.Button()
        Me.BtnEnd = New System.Windows.Forms.Button()
        Me.BtnTop = New System.Windows.Forms.Button()
        Me.PanelTrush = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PicTrush = New System.Windows.Forms.PictureBox()
        Me.TBar = New System.Windows.Forms.TrackBar()
        Me.BtnExp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnTemp = New System.Windows.Forms.Button()
        Me.BtnRet = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextExif2 = New System.Windows.Forms.TextBox()
        Me.Sp2 = New System.Windows.Forms.Splitter()
        Me.TextComment2 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TextExif3 = New System.Windows.Forms.TextBox()
        Me.Sp3 = New System.Windows.Forms.Splitter()
        Me.TextComment3 = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TextExif6 = New System.Windows.Forms.TextBox()
        Me.Sp6 = New System.Windows.Forms.Splitter()
        Me.TextComment6 = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TextExif7 = New System.Windows.Forms.TextBox()
        Me.Sp7 = New System.Windows.Forms.Splitter()
        Me.TextComment7 = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TextExif8 = New System.Windows.Forms.TextBox()
        Me.Sp8 = New System.Windows.Forms.Splitter()
        Me.TextComment8 = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TextExif4 = New System.Windows.Forms.TextBox()
        Me.Sp4 = New System.Windows.Forms.Splitter()
        Me.TextComment4 = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TextExif5 = New System.Windows.Forms.TextBox()
        Me.Sp5 = New System.Windows.Forms.Splitter()
        Me.TextComment5 = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TextExif9 = New System.Windows.Forms.TextBox()
        Me.Sp9 = New System.Windows.Forms.Splitter()
        Me.TextComment9 = New System.Windows.Forms.TextBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.TextExif10 = New System.Windows.Forms.TextBox()
        Me.Sp10 = New System.Windows.Forms.Splitter()
        Me.TextComment10 = New System.Windows.Forms.TextBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.BigB1 = New System.Windows.Forms.Button()
        Me.BigB2 = New System.Windows.Forms.Button()
        Me.BigB3 = New System.Windows.Forms.Button()
        Me.PicB1 = New System.Windows.Forms.PictureBox()
        Me.PicB2 = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BigB4 = New System.Windows.Forms.Button()
        Me.BigB5 = New System.Windows.Forms.Button()
        Me.BigB6 = New System.Windows.Forms.Button()
        Me.PicB3 = New System.Windows.Forms.PictureBox()
        Me.PicB4 = New System.Windows.Forms.PictureBox()
        Me.PicB5 = New System.Windows.Forms.PictureBox()
        Me.BigB7 = New System.Windows.Forms.Button()
        Me.BigB8 = New System.Windows.Forms.Button()
        Me.BigB9 = New System.Windows.Forms.Button()
        Me.BigB10 = New System.Windows.Forms.Button()
        Me.PicB6 = New System.Windows.Forms.PictureBox()
        Me.PicB7 = New System.Windows.Forms.PictureBox()
        Me.PicB8 = New System.Windows.Forms.PictureBox()
        Me.PicB9 = New System.Windows.Forms.PictureBox()
        Me.PicB10 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PicP = New System.Windows.Forms.PictureBox()
        Me.BtnSlide = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        Me.PanelIn.SuspendLayout()
        Me.PanelTrush.SuspendLayout()
        CType(Me.TBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pic4
        '
        Me.Pic4.BackColor = System.Drawing.Color.Beige
        Me.Pic4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic4.Location = New System.Drawing.Point(15, 425)
        Me.Pic4.Name = "Pic4"
        Me.Pic4.Size = New System.Drawing.Size(180, 135)
        Me.Pic4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic4.TabIndex = 3
        Me.Pic4.TabStop = False
        '
        'Pic5
        '
        Me.Pic5.BackColor = System.Drawing.Color.Beige
        Me.Pic5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic5.Location = New System.Drawing.Point(15, 565)
        Me.Pic5.Name = "Pic5"
        Me.Pic5.Size = New System.Drawing.Size(180, 135)
        Me.Pic5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic5.TabIndex = 4
        Me.Pic5.TabStop = False
        '
        'Pic10
        '
        Me.Pic10.BackColor = System.Drawing.Color.Beige
        Me.Pic10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic10.Location = New System.Drawing.Point(420, 565)
        Me.Pic10.Name = "Pic10"
        Me.Pic10.Size = New System.Drawing.Size(180, 135)
        Me.Pic10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic10.TabIndex = 9
        Me.Pic10.TabStop = False
        '
        'Pic9
        '
        Me.Pic9.BackColor = System.Drawing.Color.Beige
        Me.Pic9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic9.Location = New System.Drawing.Point(420, 425)
        Me.Pic9.Name = "Pic9"
        Me.Pic9.Size = New System.Drawing.Size(180, 135)
        Me.Pic9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic9.TabIndex = 8
        Me.Pic9.TabStop = False
        '
        'Pic8
        '
        Me.Pic8.BackColor = System.Drawing.Color.Beige
        Me.Pic8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic8.Location = New System.Drawing.Point(420, 285)
        Me.Pic8.Name = "Pic8"
        Me.Pic8.Size = New System.Drawing.Size(180, 135)
        Me.Pic8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic8.TabIndex = 7
        Me.Pic8.TabStop = False
        '
        'Pic7
        '
        Me.Pic7.BackColor = System.Drawing.Color.Beige
        Me.Pic7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic7.Location = New System.Drawing.Point(420, 145)
        Me.Pic7.Name = "Pic7"
        Me.Pic7.Size = New System.Drawing.Size(180, 135)
        Me.Pic7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic7.TabIndex = 6
        Me.Pic7.TabStop = False
        '
        'Pic6
        '
        Me.Pic6.BackColor = System.Drawing.Color.Beige
        Me.Pic6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic6.Location = New System.Drawing.Point(420, 5)
        Me.Pic6.Name = "Pic6"
        Me.Pic6.Size = New System.Drawing.Size(180, 135)
        Me.Pic6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic6.TabIndex = 5
        Me.Pic6.TabStop = False
        '
        'Pic3
        '
        Me.Pic3.BackColor = System.Drawing.Color.Beige
        Me.Pic3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic3.Location = New System.Drawing.Point(15, 285)
        Me.Pic3.Name = "Pic3"
        Me.Pic3.Size = New System.Drawing.Size(180, 135)
        Me.Pic3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic3.TabIndex = 15
        Me.Pic3.TabStop = False
        '
        'Pic2
        '
        Me.Pic2.AccessibleName = ""
        Me.Pic2.BackColor = System.Drawing.Color.Beige
        Me.Pic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic2.Location = New System.Drawing.Point(15, 145)
        Me.Pic2.Name = "Pic2"
        Me.Pic2.Size = New System.Drawing.Size(180, 135)
        Me.Pic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic2.TabIndex = 14
        Me.Pic2.TabStop = False
        '
        'Pic1
        '
        Me.Pic1.BackColor = System.Drawing.Color.Beige
        Me.Pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pic1.Location = New System.Drawing.Point(15, 5)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(180, 135)
        Me.Pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic1.TabIndex = 17
        Me.Pic1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextExif1)
        Me.Panel1.Controls.Add(Me.Sp1)
        Me.Panel1.Controls.Add(Me.TextComment1)
        Me.Panel1.Location = New System.Drawing.Point(195, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 135)
        Me.Panel1.TabIndex = 25
        '
        'TextExif1
        '
        Me.TextExif1.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif1.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif1.Location = New System.Drawing.Point(0, 68)
        Me.TextExif1.Multiline = True
        Me.TextExif1.Name = "TextExif1"
        Me.TextExif1.ReadOnly = True
        Me.TextExif1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif1.Size = New System.Drawing.Size(200, 67)
        Me.TextExif1.TabIndex = 25
        Me.TextExif1.TabStop = False
        Me.TextExif1.Text = ""
        '
        'Sp1
        '
        Me.Sp1.BackColor = System.Drawing.Color.Beige
        Me.Sp1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp1.Location = New System.Drawing.Point(0, 65)
        Me.Sp1.Name = "Sp1"
        Me.Sp1.Size = New System.Drawing.Size(200, 3)
        Me.Sp1.TabIndex = 2
        Me.Sp1.TabStop = False
        '
        'TextComment1
        '
        Me.TextComment1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment1.Location = New System.Drawing.Point(0, 0)
        Me.TextComment1.Multiline = True
        Me.TextComment1.Name = "TextComment1"
        Me.TextComment1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment1.Size = New System.Drawing.Size(200, 65)
        Me.TextComment1.TabIndex = 0
        Me.TextComment1.Text = ""
        '
        'PanelMenu
        '
        Me.PanelMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMenu.BackColor = System.Drawing.Color.Beige
        Me.PanelMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelMenu.Controls.Add(Me.BtnSlide)
        Me.PanelMenu.Controls.Add(Me.BtnPset)
        Me.PanelMenu.Controls.Add(Me.CheckP)
        Me.PanelMenu.Controls.Add(Me.CheckB)
        Me.PanelMenu.Controls.Add(Me.PanelIn)
        Me.PanelMenu.Controls.Add(Me.LabelTrack)
        Me.PanelMenu.Controls.Add(Me.BtnUsiro)
        Me.PanelMenu.Controls.Add(Me.BtmMae)
        Me.PanelMenu.Controls.Add(Me.BtnEnd)
        Me.PanelMenu.Controls.Add(Me.BtnTop)
        Me.PanelMenu.Controls.Add(Me.PanelTrush)
        Me.PanelMenu.Controls.Add(Me.TBar)
        Me.PanelMenu.Controls.Add(Me.BtnExp)
        Me.PanelMenu.Controls.Add(Me.Label1)
        Me.PanelMenu.Controls.Add(Me.BtnTemp)
        Me.PanelMenu.Controls.Add(Me.BtnRet)
        Me.PanelMenu.Controls.Add(Me.BtnExit)
        Me.PanelMenu.Location = New System.Drawing.Point(810, 5)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(175, 695)
        Me.PanelMenu.TabIndex = 26
        '
        'BtnPset
        '
        Me.BtnPset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPset.Location = New System.Drawing.Point(25, 480)
        Me.BtnPset.Name = "BtnPset"
        Me.BtnPset.Size = New System.Drawing.Size(125, 40)
        Me.BtnPset.TabIndex = 4
        Me.BtnPset.Text = "印刷(&P)"
        '
        'CheckP
        '
        Me.CheckP.Checked = True
        Me.CheckP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckP.Location = New System.Drawing.Point(40, 520)
        Me.CheckP.Name = "CheckP"
        Me.CheckP.Size = New System.Drawing.Size(110, 20)
        Me.CheckP.TabIndex = 45
        Me.CheckP.Text = "印刷プレビュー"
        '
        'CheckB
        '
        Me.CheckB.Checked = True
        Me.CheckB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckB.Location = New System.Drawing.Point(35, 85)
        Me.CheckB.Name = "CheckB"
        Me.CheckB.Size = New System.Drawing.Size(110, 30)
        Me.CheckB.TabIndex = 44
        Me.CheckB.Text = "ｴｸｽﾌﾟﾛｰﾗを常に最前面で表示"
        '
        'PanelIn
        '
        Me.PanelIn.AllowDrop = True
        Me.PanelIn.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.PanelIn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelIn.Controls.Add(Me.Label3)
        Me.PanelIn.Controls.Add(Me.PictureBox1)
        Me.PanelIn.Location = New System.Drawing.Point(40, 290)
        Me.PanelIn.Name = "PanelIn"
        Me.PanelIn.Size = New System.Drawing.Size(100, 90)
        Me.PanelIn.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 30)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "アルバムへ入れる"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(32, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LabelTrack
        '
        Me.LabelTrack.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTrack.ForeColor = System.Drawing.Color.Black
        Me.LabelTrack.Location = New System.Drawing.Point(95, 3)
        Me.LabelTrack.Name = "LabelTrack"
        Me.LabelTrack.Size = New System.Drawing.Size(30, 20)
        Me.LabelTrack.TabIndex = 41
        Me.LabelTrack.Text = "10"
        '
        'BtnUsiro
        '
        Me.BtnUsiro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnUsiro.Location = New System.Drawing.Point(130, 34)
        Me.BtnUsiro.Name = "BtnUsiro"
        Me.BtnUsiro.Size = New System.Drawing.Size(20, 35)
        Me.BtnUsiro.TabIndex = 43
        Me.BtnUsiro.TabStop = False
        Me.BtnUsiro.Text = ">"
        Me.ToolTip1.SetToolTip(Me.BtnUsiro, "後ろページへ")
        '
        'BtmMae
        '
        Me.BtmMae.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtmMae.Location = New System.Drawing.Point(25, 34)
        Me.BtmMae.Name = "BtmMae"
        Me.BtmMae.Size = New System.Drawing.Size(20, 35)
        Me.BtmMae.TabIndex = 42
        Me.BtmMae.TabStop = False
        Me.BtmMae.Text = "<"
        Me.ToolTip1.SetToolTip(Me.BtmMae, "前のページへ")
        '
        'BtnEnd
        '
        Me.BtnEnd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnEnd.Location = New System.Drawing.Point(150, 34)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(20, 35)
        Me.BtnEnd.TabIndex = 40
        Me.BtnEnd.TabStop = False
        Me.BtnEnd.Text = ">|"
        Me.ToolTip1.SetToolTip(Me.BtnEnd, "最後尾の画像ページへ")
        '
        'BtnTop
        '
        Me.BtnTop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnTop.Location = New System.Drawing.Point(5, 34)
        Me.BtnTop.Name = "BtnTop"
        Me.BtnTop.Size = New System.Drawing.Size(20, 35)
        Me.BtnTop.TabIndex = 39
        Me.BtnTop.TabStop = False
        Me.BtnTop.Text = "|<"
        Me.ToolTip1.SetToolTip(Me.BtnTop, "先頭画像ページへ")
        '
        'PanelTrush
        '
        Me.PanelTrush.AllowDrop = True
        Me.PanelTrush.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.PanelTrush.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTrush.Controls.Add(Me.Label2)
        Me.PanelTrush.Controls.Add(Me.PicTrush)
        Me.PanelTrush.Location = New System.Drawing.Point(50, 390)
        Me.PanelTrush.Name = "PanelTrush"
        Me.PanelTrush.Size = New System.Drawing.Size(80, 75)
        Me.PanelTrush.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ごみ箱"
        '
        'PicTrush
        '
        Me.PicTrush.Image = CType(resources.GetObject("PicTrush.Image"), System.Drawing.Image)
        Me.PicTrush.Location = New System.Drawing.Point(26, 5)
        Me.PicTrush.Name = "PicTrush"
        Me.PicTrush.Size = New System.Drawing.Size(29, 30)
        Me.PicTrush.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicTrush.TabIndex = 0
        Me.PicTrush.TabStop = False
        '
        'TBar
        '
        Me.TBar.Location = New System.Drawing.Point(40, 29)
        Me.TBar.Minimum = 1
        Me.TBar.Name = "TBar"
        Me.TBar.Size = New System.Drawing.Size(95, 45)
        Me.TBar.TabIndex = 37
        Me.TBar.TabStop = False
        Me.TBar.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TBar.Value = 1
        '
        'BtnExp
        '
        Me.BtnExp.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.BtnExp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnExp.Image = CType(resources.GetObject("BtnExp.Image"), System.Drawing.Image)
        Me.BtnExp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnExp.Location = New System.Drawing.Point(40, 115)
        Me.BtnExp.Name = "BtnExp"
        Me.BtnExp.Size = New System.Drawing.Size(100, 65)
        Me.BtnExp.TabIndex = 0
        Me.BtnExp.Text = "エクスプローラの起動"
        Me.BtnExp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "ページ"
        '
        'BtnTemp
        '
        Me.BtnTemp.AllowDrop = True
        Me.BtnTemp.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.BtnTemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTemp.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTemp.Image = CType(resources.GetObject("BtnTemp.Image"), System.Drawing.Image)
        Me.BtnTemp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnTemp.Location = New System.Drawing.Point(40, 190)
        Me.BtnTemp.Name = "BtnTemp"
        Me.BtnTemp.Size = New System.Drawing.Size(100, 90)
        Me.BtnTemp.TabIndex = 1
        Me.BtnTemp.Text = "一時保管庫"
        Me.BtnTemp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BtnRet
        '
        Me.BtnRet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnRet.Location = New System.Drawing.Point(25, 595)
        Me.BtnRet.Name = "BtnRet"
        Me.BtnRet.Size = New System.Drawing.Size(125, 40)
        Me.BtnRet.TabIndex = 5
        Me.BtnRet.Text = "戻る(&R)"
        '
        'BtnExit
        '
        Me.BtnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnExit.Location = New System.Drawing.Point(25, 645)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(125, 40)
        Me.BtnExit.TabIndex = 6
        Me.BtnExit.Text = "終了(&E)"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TextExif2)
        Me.Panel3.Controls.Add(Me.Sp2)
        Me.Panel3.Controls.Add(Me.TextComment2)
        Me.Panel3.Location = New System.Drawing.Point(195, 145)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 135)
        Me.Panel3.TabIndex = 27
        '
        'TextExif2
        '
        Me.TextExif2.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif2.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif2.Location = New System.Drawing.Point(0, 68)
        Me.TextExif2.Multiline = True
        Me.TextExif2.Name = "TextExif2"
        Me.TextExif2.ReadOnly = True
        Me.TextExif2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif2.Size = New System.Drawing.Size(200, 67)
        Me.TextExif2.TabIndex = 25
        Me.TextExif2.TabStop = False
        Me.TextExif2.Text = ""
        '
        'Sp2
        '
        Me.Sp2.BackColor = System.Drawing.Color.Beige
        Me.Sp2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp2.Location = New System.Drawing.Point(0, 65)
        Me.Sp2.Name = "Sp2"
        Me.Sp2.Size = New System.Drawing.Size(200, 3)
        Me.Sp2.TabIndex = 2
        Me.Sp2.TabStop = False
        '
        'TextComment2
        '
        Me.TextComment2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment2.Location = New System.Drawing.Point(0, 0)
        Me.TextComment2.Multiline = True
        Me.TextComment2.Name = "TextComment2"
        Me.TextComment2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment2.Size = New System.Drawing.Size(200, 65)
        Me.TextComment2.TabIndex = 0
        Me.TextComment2.Text = ""
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TextExif3)
        Me.Panel4.Controls.Add(Me.Sp3)
        Me.Panel4.Controls.Add(Me.TextComment3)
        Me.Panel4.Location = New System.Drawing.Point(195, 285)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 135)
        Me.Panel4.TabIndex = 28
        '
        'TextExif3
        '
        Me.TextExif3.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif3.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif3.Location = New System.Drawing.Point(0, 68)
        Me.TextExif3.Multiline = True
        Me.TextExif3.Name = "TextExif3"
        Me.TextExif3.ReadOnly = True
        Me.TextExif3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif3.Size = New System.Drawing.Size(200, 67)
        Me.TextExif3.TabIndex = 25
        Me.TextExif3.TabStop = False
        Me.TextExif3.Text = ""
        '
        'Sp3
        '
        Me.Sp3.BackColor = System.Drawing.Color.Beige
        Me.Sp3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp3.Location = New System.Drawing.Point(0, 65)
        Me.Sp3.Name = "Sp3"
        Me.Sp3.Size = New System.Drawing.Size(200, 3)
        Me.Sp3.TabIndex = 2
        Me.Sp3.TabStop = False
        '
        'TextComment3
        '
        Me.TextComment3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment3.Location = New System.Drawing.Point(0, 0)
        Me.TextComment3.Multiline = True
        Me.TextComment3.Name = "TextComment3"
        Me.TextComment3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment3.Size = New System.Drawing.Size(200, 65)
        Me.TextComment3.TabIndex = 0
        Me.TextComment3.Text = ""
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.TextExif6)
        Me.Panel5.Controls.Add(Me.Sp6)
        Me.Panel5.Controls.Add(Me.TextComment6)
        Me.Panel5.Location = New System.Drawing.Point(600, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 135)
        Me.Panel5.TabIndex = 29
        '
        'TextExif6
        '
        Me.TextExif6.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif6.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif6.Location = New System.Drawing.Point(0, 68)
        Me.TextExif6.Multiline = True
        Me.TextExif6.Name = "TextExif6"
        Me.TextExif6.ReadOnly = True
        Me.TextExif6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif6.Size = New System.Drawing.Size(200, 67)
        Me.TextExif6.TabIndex = 25
        Me.TextExif6.TabStop = False
        Me.TextExif6.Text = ""
        '
        'Sp6
        '
        Me.Sp6.BackColor = System.Drawing.Color.Beige
        Me.Sp6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp6.Location = New System.Drawing.Point(0, 65)
        Me.Sp6.Name = "Sp6"
        Me.Sp6.Size = New System.Drawing.Size(200, 3)
        Me.Sp6.TabIndex = 2
        Me.Sp6.TabStop = False
        '
        'TextComment6
        '
        Me.TextComment6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment6.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment6.Location = New System.Drawing.Point(0, 0)
        Me.TextComment6.Multiline = True
        Me.TextComment6.Name = "TextComment6"
        Me.TextComment6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment6.Size = New System.Drawing.Size(200, 65)
        Me.TextComment6.TabIndex = 0
        Me.TextComment6.Text = ""
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.TextExif7)
        Me.Panel6.Controls.Add(Me.Sp7)
        Me.Panel6.Controls.Add(Me.TextComment7)
        Me.Panel6.Location = New System.Drawing.Point(600, 145)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 135)
        Me.Panel6.TabIndex = 30
        '
        'TextExif7
        '
        Me.TextExif7.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif7.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif7.Location = New System.Drawing.Point(0, 68)
        Me.TextExif7.Multiline = True
        Me.TextExif7.Name = "TextExif7"
        Me.TextExif7.ReadOnly = True
        Me.TextExif7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif7.Size = New System.Drawing.Size(200, 67)
        Me.TextExif7.TabIndex = 25
        Me.TextExif7.TabStop = False
        Me.TextExif7.Text = ""
        '
        'Sp7
        '
        Me.Sp7.BackColor = System.Drawing.Color.Beige
        Me.Sp7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp7.Location = New System.Drawing.Point(0, 65)
        Me.Sp7.Name = "Sp7"
        Me.Sp7.Size = New System.Drawing.Size(200, 3)
        Me.Sp7.TabIndex = 2
        Me.Sp7.TabStop = False
        '
        'TextComment7
        '
        Me.TextComment7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment7.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment7.Location = New System.Drawing.Point(0, 0)
        Me.TextComment7.Multiline = True
        Me.TextComment7.Name = "TextComment7"
        Me.TextComment7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment7.Size = New System.Drawing.Size(200, 65)
        Me.TextComment7.TabIndex = 0
        Me.TextComment7.Text = ""
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.TextExif8)
        Me.Panel7.Controls.Add(Me.Sp8)
        Me.Panel7.Controls.Add(Me.TextComment8)
        Me.Panel7.Location = New System.Drawing.Point(600, 285)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(200, 135)
        Me.Panel7.TabIndex = 31
        '
        'TextExif8
        '
        Me.TextExif8.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif8.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif8.Location = New System.Drawing.Point(0, 68)
        Me.TextExif8.Multiline = True
        Me.TextExif8.Name = "TextExif8"
        Me.TextExif8.ReadOnly = True
        Me.TextExif8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif8.Size = New System.Drawing.Size(200, 67)
        Me.TextExif8.TabIndex = 25
        Me.TextExif8.TabStop = False
        Me.TextExif8.Text = ""
        '
        'Sp8
        '
        Me.Sp8.BackColor = System.Drawing.Color.Beige
        Me.Sp8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp8.Location = New System.Drawing.Point(0, 65)
        Me.Sp8.Name = "Sp8"
        Me.Sp8.Size = New System.Drawing.Size(200, 3)
        Me.Sp8.TabIndex = 2
        Me.Sp8.TabStop = False
        '
        'TextComment8
        '
        Me.TextComment8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment8.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment8.Location = New System.Drawing.Point(0, 0)
        Me.TextComment8.Multiline = True
        Me.TextComment8.Name = "TextComment8"
        Me.TextComment8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment8.Size = New System.Drawing.Size(200, 65)
        Me.TextComment8.TabIndex = 0
        Me.TextComment8.Text = ""
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.TextExif4)
        Me.Panel8.Controls.Add(Me.Sp4)
        Me.Panel8.Controls.Add(Me.TextComment4)
        Me.Panel8.Location = New System.Drawing.Point(195, 425)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(200, 135)
        Me.Panel8.TabIndex = 32
        '
        'TextExif4
        '
        Me.TextExif4.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif4.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif4.Location = New System.Drawing.Point(0, 68)
        Me.TextExif4.Multiline = True
        Me.TextExif4.Name = "TextExif4"
        Me.TextExif4.ReadOnly = True
        Me.TextExif4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif4.Size = New System.Drawing.Size(200, 67)
        Me.TextExif4.TabIndex = 25
        Me.TextExif4.TabStop = False
        Me.TextExif4.Text = ""
        '
        'Sp4
        '
        Me.Sp4.BackColor = System.Drawing.Color.Beige
        Me.Sp4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp4.Location = New System.Drawing.Point(0, 65)
        Me.Sp4.Name = "Sp4"
        Me.Sp4.Size = New System.Drawing.Size(200, 3)
        Me.Sp4.TabIndex = 2
        Me.Sp4.TabStop = False
        '
        'TextComment4
        '
        Me.TextComment4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment4.Location = New System.Drawing.Point(0, 0)
        Me.TextComment4.Multiline = True
        Me.TextComment4.Name = "TextComment4"
        Me.TextComment4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment4.Size = New System.Drawing.Size(200, 65)
        Me.TextComment4.TabIndex = 0
        Me.TextComment4.Text = ""
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.TextExif5)
        Me.Panel9.Controls.Add(Me.Sp5)
        Me.Panel9.Controls.Add(Me.TextComment5)
        Me.Panel9.Location = New System.Drawing.Point(195, 565)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(200, 135)
        Me.Panel9.TabIndex = 33
        '
        'TextExif5
        '
        Me.TextExif5.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif5.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif5.Location = New System.Drawing.Point(0, 68)
        Me.TextExif5.Multiline = True
        Me.TextExif5.Name = "TextExif5"
        Me.TextExif5.ReadOnly = True
        Me.TextExif5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif5.Size = New System.Drawing.Size(200, 67)
        Me.TextExif5.TabIndex = 25
        Me.TextExif5.TabStop = False
        Me.TextExif5.Text = ""
        '
        'Sp5
        '
        Me.Sp5.BackColor = System.Drawing.Color.Beige
        Me.Sp5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp5.Location = New System.Drawing.Point(0, 65)
        Me.Sp5.Name = "Sp5"
        Me.Sp5.Size = New System.Drawing.Size(200, 3)
        Me.Sp5.TabIndex = 2
        Me.Sp5.TabStop = False
        '
        'TextComment5
        '
        Me.TextComment5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment5.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment5.Location = New System.Drawing.Point(0, 0)
        Me.TextComment5.Multiline = True
        Me.TextComment5.Name = "TextComment5"
        Me.TextComment5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment5.Size = New System.Drawing.Size(200, 65)
        Me.TextComment5.TabIndex = 0
        Me.TextComment5.Text = ""
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.TextExif9)
        Me.Panel10.Controls.Add(Me.Sp9)
        Me.Panel10.Controls.Add(Me.TextComment9)
        Me.Panel10.Location = New System.Drawing.Point(600, 425)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(200, 135)
        Me.Panel10.TabIndex = 34
        '
        'TextExif9
        '
        Me.TextExif9.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif9.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif9.Location = New System.Drawing.Point(0, 68)
        Me.TextExif9.Multiline = True
        Me.TextExif9.Name = "TextExif9"
        Me.TextExif9.ReadOnly = True
        Me.TextExif9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif9.Size = New System.Drawing.Size(200, 67)
        Me.TextExif9.TabIndex = 25
        Me.TextExif9.TabStop = False
        Me.TextExif9.Text = ""
        '
        'Sp9
        '
        Me.Sp9.BackColor = System.Drawing.Color.Beige
        Me.Sp9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp9.Location = New System.Drawing.Point(0, 65)
        Me.Sp9.Name = "Sp9"
        Me.Sp9.Size = New System.Drawing.Size(200, 3)
        Me.Sp9.TabIndex = 2
        Me.Sp9.TabStop = False
        '
        'TextComment9
        '
        Me.TextComment9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment9.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment9.Location = New System.Drawing.Point(0, 0)
        Me.TextComment9.Multiline = True
        Me.TextComment9.Name = "TextComment9"
        Me.TextComment9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment9.Size = New System.Drawing.Size(200, 65)
        Me.TextComment9.TabIndex = 0
        Me.TextComment9.Text = ""
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.TextExif10)
        Me.Panel11.Controls.Add(Me.Sp10)
        Me.Panel11.Controls.Add(Me.TextComment10)
        Me.Panel11.Location = New System.Drawing.Point(600, 565)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(200, 135)
        Me.Panel11.TabIndex = 35
        '
        'TextExif10
        '
        Me.TextExif10.BackColor = System.Drawing.SystemColors.Window
        Me.TextExif10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExif10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextExif10.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextExif10.Location = New System.Drawing.Point(0, 68)
        Me.TextExif10.Multiline = True
        Me.TextExif10.Name = "TextExif10"
        Me.TextExif10.ReadOnly = True
        Me.TextExif10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextExif10.Size = New System.Drawing.Size(200, 67)
        Me.TextExif10.TabIndex = 25
        Me.TextExif10.TabStop = False
        Me.TextExif10.Text = ""
        '
        'Sp10
        '
        Me.Sp10.BackColor = System.Drawing.Color.Beige
        Me.Sp10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Sp10.Location = New System.Drawing.Point(0, 65)
        Me.Sp10.Name = "Sp10"
        Me.Sp10.Size = New System.Drawing.Size(200, 3)
        Me.Sp10.TabIndex = 2
        Me.Sp10.TabStop = False
        '
        'TextComment10
        '
        Me.TextComment10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextComment10.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextComment10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextComment10.Location = New System.Drawing.Point(0, 0)
        Me.TextComment10.Multiline = True
        Me.TextComment10.Name = "TextComment10"
        Me.TextComment10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextComment10.Size = New System.Drawing.Size(200, 65)
        Me.TextComment10.TabIndex = 0
        Me.TextComment10.Text = ""
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(536, 17)
        Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(360, 445)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(150, 100)
        Me.ListBox1.TabIndex = 36
        Me.ListBox1.Visible = False
        '
        'BigB1
        '
        Me.BigB1.BackColor = System.Drawing.Color.White
        Me.BigB1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB1.Image = CType(resources.GetObject("BigB1.Image"), System.Drawing.Image)
        Me.BigB1.Location = New System.Drawing.Point(-15, 0)
        Me.BigB1.Name = "BigB1"
        Me.BigB1.Size = New System.Drawing.Size(25, 25)
        Me.BigB1.TabIndex = 37
        Me.BigB1.TabStop = False
        '
        'BigB2
        '
        Me.BigB2.BackColor = System.Drawing.Color.White
        Me.BigB2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB2.Image = CType(resources.GetObject("BigB2.Image"), System.Drawing.Image)
        Me.BigB2.Location = New System.Drawing.Point(-15, 140)
        Me.BigB2.Name = "BigB2"
        Me.BigB2.Size = New System.Drawing.Size(25, 25)
        Me.BigB2.TabIndex = 38
        Me.BigB2.TabStop = False
        '
        'BigB3
        '
        Me.BigB3.BackColor = System.Drawing.Color.White
        Me.BigB3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB3.Image = CType(resources.GetObject("BigB3.Image"), System.Drawing.Image)
        Me.BigB3.Location = New System.Drawing.Point(-15, 280)
        Me.BigB3.Name = "BigB3"
        Me.BigB3.Size = New System.Drawing.Size(25, 25)
        Me.BigB3.TabIndex = 39
        Me.BigB3.TabStop = False
        '
        'PicB1
        '
        Me.PicB1.Image = CType(resources.GetObject("PicB1.Image"), System.Drawing.Image)
        Me.PicB1.Location = New System.Drawing.Point(-10, 5)
        Me.PicB1.Name = "PicB1"
        Me.PicB1.Size = New System.Drawing.Size(25, 25)
        Me.PicB1.TabIndex = 40
        Me.PicB1.TabStop = False
        '
        'PicB2
        '
        Me.PicB2.Image = CType(resources.GetObject("PicB2.Image"), System.Drawing.Image)
        Me.PicB2.Location = New System.Drawing.Point(-10, 145)
        Me.PicB2.Name = "PicB2"
        Me.PicB2.Size = New System.Drawing.Size(25, 25)
        Me.PicB2.TabIndex = 41
        Me.PicB2.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'Timer1
        '
        Me.Timer1.Interval = 2
        '
        'BigB4
        '
        Me.BigB4.BackColor = System.Drawing.Color.White
        Me.BigB4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB4.Image = CType(resources.GetObject("BigB4.Image"), System.Drawing.Image)
        Me.BigB4.Location = New System.Drawing.Point(-15, 420)
        Me.BigB4.Name = "BigB4"
        Me.BigB4.Size = New System.Drawing.Size(25, 25)
        Me.BigB4.TabIndex = 42
        Me.BigB4.TabStop = False
        '
        'BigB5
        '
        Me.BigB5.BackColor = System.Drawing.Color.White
        Me.BigB5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB5.Image = CType(resources.GetObject("BigB5.Image"), System.Drawing.Image)
        Me.BigB5.Location = New System.Drawing.Point(-15, 560)
        Me.BigB5.Name = "BigB5"
        Me.BigB5.Size = New System.Drawing.Size(25, 25)
        Me.BigB5.TabIndex = 43
        Me.BigB5.TabStop = False
        '
        'BigB6
        '
        Me.BigB6.BackColor = System.Drawing.Color.White
        Me.BigB6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB6.Image = CType(resources.GetObject("BigB6.Image"), System.Drawing.Image)
        Me.BigB6.Location = New System.Drawing.Point(390, 0)
        Me.BigB6.Name = "BigB6"
        Me.BigB6.Size = New System.Drawing.Size(25, 25)
        Me.BigB6.TabIndex = 44
        Me.BigB6.TabStop = False
        '
        'PicB3
        '
        Me.PicB3.Image = CType(resources.GetObject("PicB3.Image"), System.Drawing.Image)
        Me.PicB3.Location = New System.Drawing.Point(-10, 285)
        Me.PicB3.Name = "PicB3"
        Me.PicB3.Size = New System.Drawing.Size(25, 25)
        Me.PicB3.TabIndex = 45
        Me.PicB3.TabStop = False
        '
        'PicB4
        '
        Me.PicB4.Image = CType(resources.GetObject("PicB4.Image"), System.Drawing.Image)
        Me.PicB4.Location = New System.Drawing.Point(-10, 425)
        Me.PicB4.Name = "PicB4"
        Me.PicB4.Size = New System.Drawing.Size(25, 25)
        Me.PicB4.TabIndex = 46
        Me.PicB4.TabStop = False
        '
        'PicB5
        '
        Me.PicB5.Image = CType(resources.GetObject("PicB5.Image"), System.Drawing.Image)
        Me.PicB5.Location = New System.Drawing.Point(-10, 565)
        Me.PicB5.Name = "PicB5"
        Me.PicB5.Size = New System.Drawing.Size(25, 25)
        Me.PicB5.TabIndex = 47
        Me.PicB5.TabStop = False
        '
        'BigB7
        '
        Me.BigB7.BackColor = System.Drawing.Color.White
        Me.BigB7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB7.Image = CType(resources.GetObject("BigB7.Image"), System.Drawing.Image)
        Me.BigB7.Location = New System.Drawing.Point(390, 140)
        Me.BigB7.Name = "BigB7"
        Me.BigB7.Size = New System.Drawing.Size(25, 25)
        Me.BigB7.TabIndex = 48
        Me.BigB7.TabStop = False
        '
        'BigB8
        '
        Me.BigB8.BackColor = System.Drawing.Color.White
        Me.BigB8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB8.Image = CType(resources.GetObject("BigB8.Image"), System.Drawing.Image)
        Me.BigB8.Location = New System.Drawing.Point(390, 280)
        Me.BigB8.Name = "BigB8"
        Me.BigB8.Size = New System.Drawing.Size(25, 25)
        Me.BigB8.TabIndex = 49
        Me.BigB8.TabStop = False
        '
        'BigB9
        '
        Me.BigB9.BackColor = System.Drawing.Color.White
        Me.BigB9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB9.Image = CType(resources.GetObject("BigB9.Image"), System.Drawing.Image)
        Me.BigB9.Location = New System.Drawing.Point(390, 420)
        Me.BigB9.Name = "BigB9"
        Me.BigB9.Size = New System.Drawing.Size(25, 25)
        Me.BigB9.TabIndex = 50
        Me.BigB9.TabStop = False
        '
        'BigB10
        '
        Me.BigB10.BackColor = System.Drawing.Color.White
        Me.BigB10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BigB10.Image = CType(resources.GetObject("BigB10.Image"), System.Drawing.Image)
        Me.BigB10.Location = New System.Drawing.Point(390, 560)
        Me.BigB10.Name = "BigB10"
        Me.BigB10.Size = New System.Drawing.Size(25, 25)
        Me.BigB10.TabIndex = 51
        Me.BigB10.TabStop = False
        '
        'PicB6
        '
        Me.PicB6.Image = CType(resources.GetObject("PicB6.Image"), System.Drawing.Image)
        Me.PicB6.Location = New System.Drawing.Point(395, 5)
        Me.PicB6.Name = "PicB6"
        Me.PicB6.Size = New System.Drawing.Size(25, 25)
        Me.PicB6.TabIndex = 52
        Me.PicB6.TabStop = False
        '
        'PicB7
        '
        Me.PicB7.Image = CType(resources.GetObject("PicB7.Image"), System.Drawing.Image)
        Me.PicB7.Location = New System.Drawing.Point(395, 145)
        Me.PicB7.Name = "PicB7"
        Me.PicB7.Size = New System.Drawing.Size(25, 25)
        Me.PicB7.TabIndex = 53
        Me.PicB7.TabStop = False
        '
        'PicB8
        '
        Me.PicB8.Image = CType(resources.GetObject("PicB8.Image"), System.Drawing.Image)
        Me.PicB8.Location = New System.Drawing.Point(395, 285)
        Me.PicB8.Name = "PicB8"
        Me.PicB8.Size = New System.Drawing.Size(25, 25)
        Me.PicB8.TabIndex = 54
        Me.PicB8.TabStop = False
        '
        'PicB9
        '
        Me.PicB9.Image = CType(resources.GetObject("PicB9.Image"), System.Drawing.Image)
        Me.PicB9.Location = New System.Drawing.Point(395, 425)
        Me.PicB9.Name = "PicB9"
        Me.PicB9.Size = New System.Drawing.Size(25, 25)
        Me.PicB9.TabIndex = 55
        Me.PicB9.TabStop = False
        '
        'PicB10
        '
        Me.PicB10.Image = CType(resources.GetObject("PicB10.Image"), System.Drawing.Image)
        Me.PicB10.Location = New System.Drawing.Point(395, 565)
        Me.PicB10.Name = "PicB10"
        Me.PicB10.Size = New System.Drawing.Size(25, 25)
        Me.PicB10.TabIndex = 56
        Me.PicB10.TabStop = False
        '
        'PicP
        '
        Me.PicP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicP.Location = New System.Drawing.Point(220, 45)
        Me.PicP.Name = "PicP"
        Me.PicP.Size = New System.Drawing.Size(500, 375)
        Me.PicP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicP.TabIndex = 57
        Me.PicP.TabStop = False
        Me.PicP.Visible = False
        '
        'BtnSlide
        '
        Me.BtnSlide.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnSlide.Location = New System.Drawing.Point(25, 545)
        Me.BtnSlide.Name = "BtnSlide"
        Me.BtnSlide.Size = New System.Drawing.Size(125, 40)
        Me.BtnSlide.TabIndex = 46
        Me.BtnSlide.Text = "スライドショー(&S)"
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(988, 706)
        Me.Controls.Add(Me.PicP)
        Me.Controls.Add(Me.PicB10)
        Me.Controls.Add(Me.PicB9)
        Me.Controls.Add(Me.PicB8)
        Me.Controls.Add(Me.PicB7)
        Me.Controls.Add(Me.PicB6)
        Me.Controls.Add(Me.BigB10)
        Me.Controls.Add(Me.BigB9)
        Me.Controls.Add(Me.BigB8)
        Me.Controls.Add(Me.BigB7)
        Me.Controls.Add(Me.PicB5)
        Me.Controls.Add(Me.PicB4)
        Me.Controls.Add(Me.PicB3)
        Me.Controls.Add(Me.BigB6)
        Me.Controls.Add(Me.BigB5)
        Me.Controls.Add(Me.BigB4)
        Me.Controls.Add(Me.PicB2)
        Me.Controls.Add(Me.PicB1)
        Me.Controls.Add(Me.BigB3)
        Me.Controls.Add(Me.BigB2)
        Me.Controls.Add(Me.BigB1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.PanelMenu)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Pic1)
        Me.Controls.Add(Me.Pic3)
        Me.Controls.Add(Me.Pic2)
        Me.Controls.Add(Me.Pic10)
        Me.Controls.Add(Me.Pic9)
        Me.Controls.Add(Me.Pic8)
        Me.Controls.Add(Me.Pic7)
        Me.Controls.Add(Me.Pic6)
        Me.Controls.Add(Me.Pic5)
        Me.Controls.Add(Me.Pic4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimumSize = New System.Drawing.Size(994, 738)
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S-Album []"
        Me.Panel1.ResumeLayout(False)
        Me.PanelMenu.ResumeLayout(False)
        Me.PanelIn.ResumeLayout(False)
        Me.PanelTrush.ResumeLayout(False)
        CType(Me.TBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
