''' <summary>
''' Connection log window; its DG1 grid holds one log line per row.
''' </summary>
Public Class frmSupport

End Class
