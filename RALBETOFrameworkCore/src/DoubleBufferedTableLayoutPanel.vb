Imports System.ComponentModel

''' <summary>
''' TableLayoutPanel that paints double-buffered, so frequently updated cells do not flicker.
''' </summary>
Public Class DoubleBufferedTableLayoutPanel
    Inherits TableLayoutPanel

    Public Sub New()
        DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' The designer's form: the panel joins the container of its owner's components.
    ''' </summary>
    Public Sub New(container As IContainer)
        Me.New()
        container.Add(Me)
    End Sub
End Class
