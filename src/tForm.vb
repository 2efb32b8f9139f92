''' <summary>
''' The preview window whose Label1 the tests read for the stamp text.
''' </summary>
Public Class tForm

End Class
