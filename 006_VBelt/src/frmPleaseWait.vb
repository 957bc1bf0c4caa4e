''' <summary>
''' Small wait window shown (Show(owner)) while a PDF is being written.
''' </summary>
Public Class frmPleaseWait

End Class
