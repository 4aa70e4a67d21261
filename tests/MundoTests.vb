''' <summary>Mundo: files, clamps, the robot's commands and conditions.</summary>
<Collection("Programa")>
Public Class MundoTests

    ''' <summary>A world with walls on every edge case, counted and unlimited piles, the robot and its bag.</summary>
    Private Shared Function MundoDePrueba() As Mundo
        ' Each wall is set on both cells that share the edge, using 1 north, 2 east, 4 south and 8
        ' west. The pairs sit on the top row, on the right column and inside the grid. MismoMundo
        ' compares whole arrays, so a format that lost either half of a pair would fail.
        Dim m As New Mundo()
        m.paredes(5, 100) = m.paredes(5, 100) Or 2 : m.paredes(6, 100) = m.paredes(6, 100) Or 8
        m.paredes(100, 7) = m.paredes(100, 7) Or 1 : m.paredes(100, 8) = m.paredes(100, 8) Or 4
        m.paredes(3, 5) = m.paredes(3, 5) Or 1 : m.paredes(3, 6) = m.paredes(3, 6) Or 4
        m.paredes(2, 2) = m.paredes(2, 2) Or 2 : m.paredes(3, 2) = m.paredes(3, 2) Or 8
        ' The piles hold 1, 7 and 150 zumbadores, plus an unlimited one in the far corner, so each
        ' format has to carry both counted and INFINITO piles.
        m.mundo(4, 4) = 7 : m.mundo(100, 100) = Mundo.INFINITO : m.mundo(9, 1) = 1 : m.mundo(8, 8) = 150
        ' The position, the heading and the bag of 321 are all non-default values, so a reader
        ' that dropped or swapped any of them would be caught.
        m.KarelX = 12 : m.KarelY = 34 : m.KarelD = Direccion.OESTE : m.bag = 321
        Return m
    End Function

    ''' <summary>
    ''' Every cell of both arrays is compared, not just the ones MundoDePrueba set. The robot's four
    ''' values are packed into one array, so a failure shows all four at once.
    ''' </summary>
    Private Shared Sub MismoMundo(ByVal esperado As Mundo, ByVal leido As Mundo)
        Assert.Equal(esperado.paredes, leido.paredes)
        Assert.Equal(esperado.mundo, leido.mundo)
        Assert.Equal({esperado.KarelX, esperado.KarelY, esperado.KarelD, esperado.bag}, {leido.KarelX, leido.KarelY, leido.KarelD, leido.bag})
    End Sub

    <Theory>
    <InlineData("mundo.mdo")>
    <InlineData("mundo.kw")>
    <InlineData("mundo.in")>
    Public Sub GuardarYAbrirDaElMismoMundo(ByVal nombre As String)
        EnUI(Sub()
                 Dim original As Mundo = MundoDePrueba()
                 Dim ruta As String = Archivo(nombre)
                 ' A successful save clears mundoModificado and sets nombreDelMundo to the file
                 ' name without its folder. The extension picks the format, as
                 ' LosFormatosEscribenSuCabeceraYSuElemento shows.
                 original.guardarMundo(ruta)
                 Assert.False(original.mundoModificado)
                 Assert.Equal(nombre, original.nombreDelMundo)
                 Dim leido As New Mundo()
                 ' Reading into a fresh Mundo shows that nothing depends on state left over from
                 ' the save. esEsteElMundo then confirms that the world remembers the path it came
                 ' from.
                 leido.abrirMundo(ruta)
                 MismoMundo(original, leido)
                 Assert.True(leido.esEsteElMundo(ruta))
             End Sub)
    End Sub

    <Fact>
    Public Sub LosFormatosEscribenSuCabeceraYSuElemento()
        EnUI(Sub()
                 Dim m As Mundo = MundoDePrueba()
                 ' An unlimited bag shows up as 255,255 in the binary header and as the word
                 ' INFINITO in both XML formats.
                 m.bag = Mundo.INFINITO
                 m.guardarMundo(Archivo("c.mdo"))
                 Dim bytes As Byte() = IO.File.ReadAllBytes(Archivo("c.mdo"))
                 ' The binary file opens with a 10-byte ASCII tag. Bytes 16 to 23 then hold the
                 ' bag, X, Y and heading as 16-bit little-endian values, so X 12 is stored as
                 ' 12,0.
                 Assert.Equal("KAREL OMI.", Text.Encoding.ASCII.GetString(bytes, 0, 10))
                 ' The heading is stored as 1 north, 2 east, 3 south, 4 west.
                 Assert.Equal({255, 255, 12, 0, 34, 0, 4, 0}, bytes.Skip(16).Take(8).Select(Function(b) CInt(b)).ToArray())
                 m.guardarMundo(Archivo("c.kw"))
                 Dim kw As String = IO.File.ReadAllText(Archivo("c.kw"))
                 ' The .kw format writes the robot as a karel element with a lowercase heading and
                 ' writes an unlimited pile as -1. No programa element is written.
                 Assert.Contains("<karel x=""12"" y=""34"" mochila=""INFINITO"" orientacion=""oeste""/>", kw)
                 Assert.Contains("<monton x=""100"" y=""100"" zumbadores=""-1""/>", kw)
                 Assert.DoesNotContain("<programa ", kw)
                 m.guardarMundo(Archivo("c.in"))
                 Dim xin As String = IO.File.ReadAllText(Archivo("c.in"))
                 ' The .in format puts the robot on attributes, with the heading in uppercase, and
                 ' has no karel element.
                 Assert.Contains("xKarel=""12"" yKarel=""34"" direccionKarel=""OESTE"" mochilaKarel=""INFINITO""", xin)
                 Assert.DoesNotContain("<karel ", xin)
             End Sub)
    End Sub

    <Fact>
    Public Sub ElLectorBinarioAcotaLoQueLee()
        EnUI(Sub()
                 ' Bag 70000 does not fit 16 bits; X 0 becomes 1, Y 300 becomes 100, heading 7 becomes east.
                 Dim cabecera As New List(Of Byte)(New Byte(15) {})
                 cabecera.AddRange({5, 0, 0, 0, 44, 1, 7, 0, 2, 0, 2, 0, 0, 0})
                 ' A wall record outside the world, then one with bits above 15; a pile record outside
                 ' the world, then a pile of 300 at (2,2).
                 cabecera.AddRange({0, 0, 0, 0, 2, 0})
                 cabecera.AddRange({3, 0, 3, 0, 17, 0})
                 cabecera.AddRange({200, 0, 3, 0, 9, 0})
                 cabecera.AddRange({2, 0, 2, 0, 44, 1})
                 IO.File.WriteAllBytes(Archivo("acotado.mdo"), cabecera.ToArray())
                 Dim m As New Mundo()
                 m.abrirMundo(Archivo("acotado.mdo"))
                 Assert.Equal({5, 1, 100, 2}, {m.bag, m.KarelX, m.KarelY, m.KarelD})
                 ' The wall record with bits above 15 leaves only north on (3,3), and the cell
                 ' above gets the matching south wall, so a wall read from a file is kept on both
                 ' sides.
                 Assert.Equal(1, m.paredes(3, 3))
                 Assert.Equal(4, m.paredes(3, 4))
                 ' A pile of 300 survives, so pile counts are not limited to one byte.
                 Assert.Equal(300, m.mundo(2, 2))
                 ' The outer walls always come back.
                 Assert.Equal(8 Or 4, m.paredes(1, 1))
                 ' The corners show the world is 100 by 100. (1,1) gets west and south and
                 ' (100,100) gets east and north, even though the file's records did not include
                 ' them.
                 Assert.Equal(2 Or 1, m.paredes(100, 100))
                 ' nombreDelMundo is set on open as well, to the file name alone.
                 Assert.Equal("acotado.mdo", m.nombreDelMundo)
             End Sub)
    End Sub

    <Fact>
    Public Sub ElLectorXmlLeeListasPoligonalesYElPrograma()
        EnUI(Sub()
                 ' listamontones holds x,y,count entries separated by semicolons, with -1 meaning
                 ' unlimited. Because abierta is false, the poligonal is closed back to its first
                 ' point.
                 IO.File.WriteAllText(Archivo("otro.kw"), "<ejecucion><mundos><mundo>" &
                     "<listamontones>2,3,4;5,6,-1;7,7,500;</listamontones>" &
                     "<poligonal abierta=""false"">0,0;0,2;2,2;</poligonal>" &
                     "<karel x=""3"" y=""4"" mochila=""infinito"" orientacion=""sur""/>" &
                     "</mundo></mundos></ejecucion>")
                 Dim m As New Mundo()
                 m.abrirMundo(Archivo("otro.kw"))
                 Assert.Equal({4, Mundo.INFINITO, 500}, {m.mundo(2, 3), m.mundo(5, 6), m.mundo(7, 7)})
                 ' 0,0 to 0,2 walls the west side, 0,2 to 2,2 the north side, and the closing L runs
                 ' up x=2 and along y=0.
                 Assert.Equal(8 Or 1, m.paredes(1, 2))
                 ' Points are grid corners. The segment 0,0 to 0,2 walls the west side of (1,1)
                 ' and (1,2). The segment 0,2 to 2,2 walls the north side of (1,2) and (2,2). The
                 ' closing path up x=2 gives (2,2) its east side and (3,1) its west side.
                 Assert.Equal(1 Or 2, m.paredes(2, 2))
                 Assert.Equal(8 Or 4, m.paredes(3, 1))
                 ' The mochila value infinito is accepted in lowercase and read as INFINITO.
                 Assert.Equal({3, 4, Direccion.SUR, Mundo.INFINITO}, {m.KarelX, m.KarelY, m.KarelD, m.bag})
             End Sub)
    End Sub

    <Theory>
    <InlineData("", 0)>
    <InlineData("70000", Mundo.INFINITO)>
    <InlineData("-3", 0)>
    <InlineData("infinito", Mundo.INFINITO)>
    <InlineData("doce", 9)>
    Public Sub LaMochilaAcotaSuTexto(ByVal texto As String, ByVal esperado As Integer)
        EnUI(Sub()
                 ' The bag starts at 9, so the "doce" case shows that text which is not a number
                 ' leaves the old value. Empty or negative text gives 0, and numbers above the
                 ' range become INFINITO.
                 Dim m As New Mundo With {.bag = 9}
                 m.bagString = texto
                 Assert.Equal(esperado, m.bag)
                 ' mundoModificado is set even when the value does not change, as in the "doce"
                 ' case.
                 Assert.True(m.mundoModificado)
                 Assert.Equal(If(esperado = Mundo.INFINITO, "INFINITO", esperado.ToString()), m.bagString)
             End Sub)
    End Sub

    <Fact>
    Public Sub LosComandosMuevenGiranYCuentan()
        EnUI(Sub()
                 ' A new world starts at (1,1) facing north, so one AVANZA brings KarelY to 2.
                 Dim m As New Mundo With {.bag = 1}
                 Assert.Equal(Mundo.tipoError.NO_ERROR, m.realizaComando(Comandos.AVANZA))
                 Assert.Equal(2, m.KarelY)
                 ' Four left turns go north, west, south, east and back to north.
                 For Each esperado As Direccion In {Direccion.OESTE, Direccion.SUR, Direccion.ESTE, Direccion.NORTE}
                     m.realizaComando(Comandos.GIRAIZQ)
                     Assert.Equal(CInt(esperado), m.KarelD)
                 Next
                 m.realizaComando(Comandos.DEJAZUM)
                 Assert.Equal({0, 1}, {m.bag, m.mundo(1, 2)})
                 m.realizaComando(Comandos.COGEZUM)
                 Assert.Equal({1, 0}, {m.bag, m.mundo(1, 2)})
                 Assert.Equal(Mundo.tipoError.NO_ERROR, m.realizaComando(Comandos.APAGATE))
                 ' The counts are one move, four turns, one put and one pick. nTot is 7, their
                 ' sum, so APAGATE does not add to it.
                 Assert.Equal({1, 4, 1, 1, 7}, {m.nMov, m.nTurns, m.nPuts, m.nPicks, m.nTot})
             End Sub)
    End Sub

    <Fact>
    Public Sub LosErroresNoCambianNada()
        EnUI(Sub()
                 ' Facing south at (1,1), the outer wall blocks the move, the empty bag blocks a
                 ' put and the empty cell blocks a pick. Every counter stays at 0, so failed
                 ' commands are not counted.
                 Dim m As New Mundo With {.KarelD = Direccion.SUR}
                 Assert.Equal(Mundo.tipoError.ATRAVESAR_PARED, m.realizaComando(Comandos.AVANZA))
                 Assert.Equal(Mundo.tipoError.DEJAR_ZUM, m.realizaComando(Comandos.DEJAZUM))
                 Assert.Equal(Mundo.tipoError.COGER_ZUM, m.realizaComando(Comandos.COGEZUM))
                 Assert.Equal({1, 0, 0, 0}, {m.KarelY, m.bag, m.mundo(1, 1), m.nTot})
                 ' The texts are compared exactly as they are, spelling included.
                 Assert.Equal("Karel quiso pasar a través de una pared.", m.errores(Mundo.tipoError.ATRAVESAR_PARED))
                 Assert.Equal("Karel quizo recoger un zumbador pero no había.", m.errores(Mundo.tipoError.COGER_ZUM))
             End Sub)
    End Sub

    <Fact>
    Public Sub MochilaYMontonInfinitosNoSeAgotan()
        EnUI(Sub()
                 ' INFINITO on both sides means neither value goes up or down when a zumbador
                 ' changes hands.
                 Dim m As New Mundo With {.bag = Mundo.INFINITO}
                 m.mundo(1, 1) = Mundo.INFINITO
                 m.realizaComando(Comandos.DEJAZUM)
                 m.realizaComando(Comandos.COGEZUM)
                 Assert.Equal({Mundo.INFINITO, Mundo.INFINITO}, {m.bag, m.mundo(1, 1)})
             End Sub)
    End Sub

    <Fact>
    Public Sub ElMillonDeComandosDetieneElPrograma()
        EnUI(Sub()
                 ' With nTot two below MAX_INST, the first turn still passes. The second, which
                 ' brings the count to MAX_INST, returns MAX_INSTRUCCIONES.
                 Dim m As New Mundo With {.nTot = Mundo.MAX_INST - 2}
                 Assert.Equal(Mundo.tipoError.NO_ERROR, m.realizaComando(Comandos.GIRAIZQ))
                 Assert.Equal(Mundo.tipoError.MAX_INSTRUCCIONES, m.realizaComando(Comandos.GIRAIZQ))
                 Assert.Equal("El programa se cicló.", m.errores(Mundo.tipoError.MAX_INSTRUCCIONES))
             End Sub)
    End Sub

    <Fact>
    Public Sub LasCondicionesVenParedesZumbadoresYOrientacion()
        EnUI(Sub()
                 ' At (1,1) facing north: west and south are the outer walls; an east wall is added.
                 Dim m As New Mundo()
                 m.paredes(1, 1) = m.paredes(1, 1) Or 2
                 ' Each pair holds a condition and its negation, with the value the first one
                 ' should give. The assertion message names the command that failed.
                 Dim pares = {({Comandos.B_FL, Comandos.B_FB}, True), ({Comandos.B_IL, Comandos.B_IB}, False), ({Comandos.B_DL, Comandos.B_DB}, False),
                              ({Comandos.B_JAZ, Comandos.B_NJAZ}, False), ({Comandos.B_AZELM, Comandos.B_NZELM}, False),
                              ({Comandos.B_OAN, Comandos.B_NOAN}, True), ({Comandos.B_OAE, Comandos.B_NOAE}, False),
                              ({Comandos.B_OAS, Comandos.B_NOAS}, False), ({Comandos.B_OAO, Comandos.B_NOAO}, False)}
                 For Each par In pares
                     Assert.True(par.Item2 = m.revisaFuncionBooleana(par.Item1(0)), par.Item1(0).ToString())
                     Assert.True(par.Item2 <> m.revisaFuncionBooleana(par.Item1(1)), par.Item1(1).ToString())
                 Next
                 ' Facing west the right is north, which is clear; the bag and the pile answer once filled.
                 m.KarelD = Direccion.OESTE : m.bag = 1 : m.mundo(1, 1) = 2
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_DL))
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_FB))
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_IB))
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_JAZ))
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_AZELM))
                 Assert.True(m.revisaFuncionBooleana(Comandos.B_OAO))
                 ' A command that is not a condition, such as PUSH, answers False.
                 Assert.False(m.revisaFuncionBooleana(Comandos.PUSH))
             End Sub)
    End Sub
End Class
