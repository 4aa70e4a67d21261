''' <summary>
''' Tells which wall of a 30-pixel cell a click at pixel (x, y) is near: 1 north (top), 2 east
''' (right), 4 south (bottom), 8 west (left), or 0 in the middle. Karel's picture covers pixels
''' 5 to 24, so each side's band reaches past the outer 5 pixels.
''' </summary>
Public Class PosicionParedes
    Private Const ANCHO_BANDA As Integer = 8

    Public Shared Function paredes(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim ultimo As Integer = cuadro.TAMAÑO - 1
        'Distancia al norte, este, sur y oeste; gana el lado más cercano, cuyo bit es 2 ^ lado
        Dim distancias() As Integer = {y, ultimo - x, ultimo - y, x}
        Dim elegido As Integer = 0
        For lado As Integer = 1 To 3
            If distancias(lado) < distancias(elegido) Then elegido = lado
        Next
        If distancias(elegido) >= ANCHO_BANDA Then Return 0
        Return 1 << elegido
    End Function
End Class
