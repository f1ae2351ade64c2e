''' <summary>
''' The panel used for the boards, ship pickers and fleet strips: it paints double-buffered, so
''' the frequent redraws of its background image do not flicker.
''' </summary>
Public Class DoubleBufferPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
