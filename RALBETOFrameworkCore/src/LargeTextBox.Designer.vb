Imports System.Windows.Forms

Partial Public Class LargeTextBox

    Private _contentLabel As Label

End Class
