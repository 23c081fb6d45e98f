Partial Class FormLaunch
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

    Friend WithEvents BtnTop As System.Windows.Forms.Button
    Friend WithEvents BtnMain As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BtnTop = New System.Windows.Forms.Button()
        Me.BtnMain = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnTop
        '
        Me.BtnTop.Location = New System.Drawing.Point(10, 20)
        Me.BtnTop.Name = "BtnTop"
        Me.BtnTop.Size = New System.Drawing.Size(70, 30)
        Me.BtnTop.TabIndex = 0
        Me.BtnTop.Text = "BtnTop"
        '
        'BtnMain
        '
        Me.BtnMain.Location = New System.Drawing.Point(90, 20)
        Me.BtnMain.Name = "BtnMain"
        Me.BtnMain.Size = New System.Drawing.Size(70, 30)
        Me.BtnMain.TabIndex = 1
        Me.BtnMain.Text = "BtnMain"
        '
        'FormLaunch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(522, 66)
        Me.Controls.Add(Me.BtnMain)
        Me.Controls.Add(Me.BtnTop)
        Me.Name = "FormLaunch"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "FormLaunch"
        Me.ResumeLayout(False)

    End Sub
End Class
