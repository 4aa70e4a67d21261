''' <summary>
''' Reads and writes world and preference files one byte at a time. Text is written in
''' windows-1252, the encoding that the XML writers declare.
''' </summary>
Public Class FileManager
    Private archivo As IO.FileStream

    Public Sub beginRead(ByVal path As String)
        archivo = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read)
    End Sub

    'Devuelve el siguiente byte (0 a 255); al final del archivo lanza una excepción
    Public Function nextByte() As Integer
        Dim valor As Integer = archivo.ReadByte()
        If valor = -1 Then Throw New IO.EndOfStreamException()
        Return valor
    End Function

    'Crea el archivo, o lo reemplaza si ya existe
    Public Sub beginWrite(ByVal path As String)
        archivo = New IO.FileStream(path, IO.FileMode.Create, IO.FileAccess.Write)
    End Sub

    Public Sub writeByte(ByVal valor As Integer)
        archivo.WriteByte(CByte(valor))
    End Sub

    Public Sub writeString(ByVal texto As String)
        Dim bytes As Byte() = Text.Encoding.GetEncoding(1252).GetBytes(texto)
        archivo.Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub close()
        archivo.Close()
    End Sub
End Class
