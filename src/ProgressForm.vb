''' <summary>
''' Controls and layout are set in the designer partial class.
''' </summary>
Public Class ProgressForm


End Class
