Partial Public Class FormPic
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Pic As System.Windows.Forms.PictureBox
    Friend WithEvents PanelMenu As System.Windows.Forms.Panel
    Friend WithEvents CBox As System.Windows.Forms.CheckBox
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnPageSet As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormPic))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Pic = New System.Windows.Forms.PictureBox
        Me.PanelMenu = New System.Windows.Forms.Panel
        Me.BtnClose = New System.Windows.Forms.Button
        Me.BtnPrint = New System.Windows.Forms.Button
        Me.CBox = New System.Windows.Forms.CheckBox
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnPageSet = New System.Windows.Forms.Button
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.Panel1.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.Pic)
        Me.Panel1.Location = New System.Drawing.Point(0, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(832, 575)
        Me.Panel1.TabIndex = 0
        '
        'Pic
        '
        Me.Pic.BackColor = System.Drawing.Color.Beige
        Me.Pic.Location = New System.Drawing.Point(0, 0)
        Me.Pic.Name = "Pic"
        Me.Pic.Size = New System.Drawing.Size(390, 340)
        Me.Pic.TabIndex = 0
        Me.Pic.TabStop = False
        '
        'PanelMenu
        '
        Me.PanelMenu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMenu.Controls.Add(Me.BtnPageSet)
        Me.PanelMenu.Controls.Add(Me.BtnClose)
        Me.PanelMenu.Controls.Add(Me.BtnPrint)
        Me.PanelMenu.Controls.Add(Me.CBox)
        Me.PanelMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(832, 40)
        Me.PanelMenu.TabIndex = 1
        '
        'BtnClose
        '
        Me.BtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnClose.Location = New System.Drawing.Point(320, 5)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(70, 30)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "閉じる(&C)"
        '
        'BtnPrint
        '
        Me.BtnPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPrint.Location = New System.Drawing.Point(110, 5)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(85, 30)
        Me.BtnPrint.TabIndex = 2
        Me.BtnPrint.Text = "印刷(&P)"
        '
        'CBox
        '
        Me.CBox.Appearance = System.Windows.Forms.Appearance.Button
        Me.CBox.Checked = True
        Me.CBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CBox.Location = New System.Drawing.Point(5, 5)
        Me.CBox.Name = "CBox"
        Me.CBox.Size = New System.Drawing.Size(85, 30)
        Me.CBox.TabIndex = 1
        Me.CBox.Text = "オリジナルサイズ"
        Me.CBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPageSet
        '
        Me.BtnPageSet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPageSet.Location = New System.Drawing.Point(210, 5)
        Me.BtnPageSet.Name = "BtnPageSet"
        Me.BtnPageSet.Size = New System.Drawing.Size(85, 30)
        Me.BtnPageSet.TabIndex = 4
        Me.BtnPageSet.Text = "ページ設定(&S)"
        '
        'FormPic
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(832, 616)
        Me.Controls.Add(Me.PanelMenu)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "FormPic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormPic"
        Me.Panel1.ResumeLayout(False)
        Me.PanelMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
