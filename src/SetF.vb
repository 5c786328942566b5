''' <summary>
''' An empty class body; the tests reach it as the form My.Forms.SetF.
''' </summary>
Public Class SetF

End Class
