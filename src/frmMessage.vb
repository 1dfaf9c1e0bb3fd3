''' <summary>
''' Window that myMessage shows topmost, with its text in Label1.
''' </summary>
Public Class frmMessage

End Class
