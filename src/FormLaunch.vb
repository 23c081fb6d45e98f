Public Class FormLaunch
    Dim m_FT As FormTop
    Dim m_FM As FormMain

    <System.STAThread()> _
    Public Shared Sub Main()
        ' The program runs until this form closes; zero opacity and no taskbar entry keep it
        ' unseen.
        System.Windows.Forms.Application.Run(New FormLaunch())
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します
    End Sub

    Private Sub FormLaunch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opens the top screen as soon as the hidden launcher loads, through the button's click
        ' handler, called directly so that it does not depend on the button being selectable yet.
        BtnTop_Click(BtnTop, EventArgs.Empty)
    End Sub

    Private Sub BtnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTop.Click
        m_FT = New FormTop(Me)
        m_FT.Show()
    End Sub

    Private Sub BtnMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMain.Click
        m_FM = New FormMain(Me)
        m_FM.Show()
    End Sub

    Public Sub AAA()
        MsgBox("ok")
    End Sub
End Class
