''' <summary>
''' Keeps a custom image for Karel as base64 text in the preferences.
''' </summary>
Public Class Base64
    'Devuelve los bytes del archivo de imagen como texto base64
    Public Shared Function ImgToString(ByVal path As String) As String
        Return Convert.ToBase64String(IO.File.ReadAllBytes(path))
    End Function

    'Devuelve la imagen guardada en el texto base64; el flujo queda abierto mientras viva la imagen
    Public Shared Function StringToImg(ByVal texto As String) As Image
        Return Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(texto)))
    End Function
End Class
