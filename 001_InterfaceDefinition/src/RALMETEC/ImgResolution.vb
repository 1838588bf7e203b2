' Holds horizontal and vertical DPI, set at construction and writable afterwards.
Namespace RALMETEC
Public Class ImgResolution
    Public Property xDPI As Integer
    Public Property yDPI As Integer

    Sub New(xDPI As Integer, yDPI As Integer)
        Me.xDPI = xDPI
        Me.yDPI = yDPI
    End Sub
End Class
End Namespace
