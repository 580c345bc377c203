''' <summary>
''' Declares the frmZP class; this body adds no members or behavior.
''' </summary>
Public Class frmZP

End Class
