''' <summary>
''' Supplies the Windows Forms control that message boxes use as their parent.
''' </summary>
Public Interface IMessageBoxManager
    ReadOnly Property MessageBoxParent As System.Windows.Forms.Control
End Interface
