Partial Class FormTop
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents TView As System.Windows.Forms.TreeView
    Friend WithEvents BtnEnd As System.Windows.Forms.Button
    Friend WithEvents BtnCReg As System.Windows.Forms.Button
    Friend WithEvents BtnAReg As System.Windows.Forms.Button
    Friend WithEvents BtnDel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelVer As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormTop))
        Me.BtnOK = New System.Windows.Forms.Button
        Me.BtnCReg = New System.Windows.Forms.Button
        Me.TView = New System.Windows.Forms.TreeView
        Me.BtnEnd = New System.Windows.Forms.Button
        Me.BtnAReg = New System.Windows.Forms.Button
        Me.BtnDel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelVer = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Enabled = False
        Me.BtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnOK.Location = New System.Drawing.Point(16, 502)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(128, 48)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "決定(&O)"
        '
        'BtnCReg
        '
        Me.BtnCReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCReg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnCReg.Location = New System.Drawing.Point(384, 520)
        Me.BtnCReg.Name = "BtnCReg"
        Me.BtnCReg.Size = New System.Drawing.Size(112, 32)
        Me.BtnCReg.TabIndex = 3
        Me.BtnCReg.Text = "カテゴリー作成(&R)"
        '
        'TView
        '
        Me.TView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TView.BackColor = System.Drawing.Color.Beige
        Me.TView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TView.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TView.ImageIndex = -1
        Me.TView.Location = New System.Drawing.Point(8, 16)
        Me.TView.Name = "TView"
        Me.TView.SelectedImageIndex = -1
        Me.TView.Size = New System.Drawing.Size(784, 472)
        Me.TView.TabIndex = 0
        '
        'BtnEnd
        '
        Me.BtnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnEnd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnEnd.Location = New System.Drawing.Point(176, 504)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(128, 48)
        Me.BtnEnd.TabIndex = 2
        Me.BtnEnd.Text = "終了(&E)"
        '
        'BtnAReg
        '
        Me.BtnAReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAReg.Enabled = False
        Me.BtnAReg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnAReg.Location = New System.Drawing.Point(512, 520)
        Me.BtnAReg.Name = "BtnAReg"
        Me.BtnAReg.Size = New System.Drawing.Size(112, 32)
        Me.BtnAReg.TabIndex = 4
        Me.BtnAReg.Text = "アルバム作成(&A)"
        '
        'BtnDel
        '
        Me.BtnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnDel.Image = CType(resources.GetObject("BtnDel.Image"), System.Drawing.Image)
        Me.BtnDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDel.Location = New System.Drawing.Point(664, 520)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(72, 32)
        Me.BtnDel.TabIndex = 5
        Me.BtnDel.Text = "削除(&D)"
        Me.BtnDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(8, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(512, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "カテゴリーとアルバムを作成してください。"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVer
        '
        Me.LabelVer.ForeColor = System.Drawing.Color.SaddleBrown
        Me.LabelVer.Location = New System.Drawing.Point(690, 490)
        Me.LabelVer.Name = "LabelVer"
        Me.LabelVer.Size = New System.Drawing.Size(100, 15)
        Me.LabelVer.TabIndex = 14
        Me.LabelVer.Text = "LabelVer"
        Me.LabelVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormTop
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(800, 566)
        Me.Controls.Add(Me.LabelVer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnDel)
        Me.Controls.Add(Me.BtnAReg)
        Me.Controls.Add(Me.BtnEnd)
        Me.Controls.Add(Me.TView)
        Me.Controls.Add(Me.BtnCReg)
        Me.Controls.Add(Me.BtnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FormTop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S-Album"
        Me.ResumeLayout(False)

    End Sub

End Class
