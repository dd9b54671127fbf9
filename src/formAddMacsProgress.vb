''' <summary>
''' The class body is empty, so it declares no members here.
''' </summary>
Public Class formAddMacsProgress

End Class
