''' <summary>
''' Controls and layout are set in the designer partial class.
''' </summary>
Public Class ProgressForm

    ''' <summary>
    ''' Title reads and writes the form's own caption, so setting it changes the text in the
    ''' window's title bar.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public Property Minimum() As Integer
        Get
            Return ProgressBar1.Minimum
        End Get
        Set(ByVal value As Integer)
            ProgressBar1.Minimum = value
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar1.Maximum = value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return ProgressBar1.Value
        End Get
        Set(ByVal value As Integer)
            ' The WinForms ProgressBar rejects a value outside Minimum..Maximum with
            ' ArgumentOutOfRangeException, so set the range first; for example, with a range of
            ' 0..100, assigning 150 throws.
            ProgressBar1.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Message is stored only in Label1, so reading it returns whatever the label currently shows.
    ''' </summary>
    Public Property Message() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal value As String)
            Label1.Text = value
        End Set
    End Property

End Class
