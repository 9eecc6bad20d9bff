''' <summary>
''' Keeps the Entorno passed at construction and defines no other behavior.
''' </summary>
Public Class Tesoreria
    Public EN As Entorno

    Public Sub New(Optional ByRef valEN As Entorno = Nothing)
        EN = valEN
    End Sub
End Class
