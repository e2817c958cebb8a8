''' <summary>
''' Holds no logic; callers fill the public tbRtfTextBox directly.
''' </summary>
Public Class frmTextBox

End Class
