''' <summary>The jobs done on screen, through the main window as the program starts it.</summary>
<Collection("Programa")>
Public Class VentanaTests

    ''' <summary>
    ''' Reads the world tab control from the main window by name on every call, so each test sees
    ''' whatever instance the window holds at that moment.
    ''' </summary>
    Private Shared Function Tab() As tabMundo
        Return Campo(Programa, "ctrlTabMundo")
    End Function

    ''' <summary>
    ''' The backpack count box lives on the world tab's toolbar; the backpack tests set its Text and
    ''' press keys on it.
    ''' </summary>
    Private Shared Function Mochila() As ToolStripTextBox
        Return Campo(Tab(), "txtMochila")
    End Function

    ''' <summary>
    ''' Returns the named member as a ToolStripItem, which is enough both to read a label's Text and
    ''' to call PerformClick on a button.
    ''' </summary>
    Private Shared Function Boton(ByVal objeto As Object, ByVal nombre As String) As ToolStripItem
        Return Campo(objeto, nombre)
    End Function

    ''' <summary>Leaves one untouched untitled world open, with nothing to ask about.</summary>
    Private Shared Sub UnSoloMundoNuevo()
        ' Clears the changed flag on every open world first, so none of the closes below stops to
        ' ask about saving.
        For Each m As Mundo In CType(Campo(Tab(), "mundosAbiertos"), ArrayList)
            m.mundoModificado = False
        Next
        ' Closes worlds while more than one tab remains; the last close runs separately below
        ' because, as CerrarPreguntaPorLosCambiosYNuncaDejaCeroMundos asserts, closing the last
        ' world leaves a fresh untitled one in its place.
        Do While Pestañas().TabCount > 1
            Tab().cerrarMundoActual()
        Loop
        Tab().cerrarMundoActual()
        Application.DoEvents()
    End Sub

    ''' <summary>A left or right click at pixel (x, y) of a cell's picture, as the mouse gives it.</summary>
    Private Shared Sub Pulsar(ByVal celda As cuadro, ByVal boton As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        ' Calls the picture box's OnMouseClick directly, so the cell reacts as if the mouse had
        ' clicked at (x, y). The tests treat cells as 30 pixels square: x or y near 0 is one edge,
        ' near 29 the other, and 15 is the middle.
        Llamar(Campo(celda, "imgCuadro"), "OnMouseClick", New MouseEventArgs(boton, 1, x, y, 0))
        Application.DoEvents()
    End Sub

    Private Shared Sub Elegir(ByVal x As Integer, ByVal y As Integer, ByVal opcion As ToolStripMenuItem)
        ' A right click at (15, 15) opens the cell's pop-up menu away from any edge, so no wall
        ' changes. The menu is closed explicitly after the item runs, and DoEvents lets the world
        ' and the grid catch up before the test asserts.
        Pulsar(CeldaDelMundo(x, y), MouseButtons.Right, 15, 15)
        opcion.PerformClick()
        PopUpMenuCuadro.menuPopUp.Close()
        Application.DoEvents()
    End Sub

    Private Shared Function Guardado(ByVal nombre As String) As Mundo
        ' Reads the file back into a new Mundo, separate from any open tab, so an assertion checks
        ' what was written to disk and not what is in memory.
        Dim m As New Mundo()
        m.abrirMundo(Archivo(nombre))
        Return m
    End Function

    <Fact>
    Public Sub AlIniciarMuestraSplashMenusBarrasPestañaYCuadricula()
        EnUI(Sub()
                 ' Checks the window title, the three top menus, the general toolbar (the "" entry
                 ' is its separator), the single untitled tab shown at start and the captions on
                 ' the world toolbar.
                 Dim p As Principal = Programa
                 Assert.Equal("Editor de Mundos de Karel", p.Text)
                 Assert.Equal({"&Archivo", "&Mundo", "Ay&uda"}, CType(Campo(p, "mnuMenu"), MenuStrip).Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                 Assert.Equal({"Nuevo", "Abrir", "Guardar", "Guardar como", "", "Cerrar"}, CType(Campo(p, "barGeneral"), ToolStrip).Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                 Assert.Equal({"<Sin título 1>"}, PestañasAlInicio)
                 Assert.Equal({"Zumbadores en la mochila:", "INFINITO", "Localizar a Karel", "Pared larga"},
                              {Boton(Tab(), "lblMochila").Text, Boton(Tab(), "btnINFINITO").Text, Boton(Tab(), "btnLocalizarAKarel").Text, Boton(Tab(), "btnPared").Text})
                 ' preferencias.xml beside the program asked for 12 rows and 16 columns.
                 Assert.Equal({12, 16}, {visorMundo.TAMAÑO_FILAS, visorMundo.TAMAÑO_COLUMNAS})
                 ' The grid sits below the world toolbar, with rows numbered up from the bottom on the
                 ' left and columns numbered below.
                 Assert.Equal(Tab().Top + CType(Campo(Tab(), "barMundos"), ToolStrip).Bottom, Visor().Top)
                 ' Column 0 holds row labels and row 0 holds column labels. The label reading
                 ' filas is level with grid cell Celda(1, 1), so the top screen row shows the
                 ' highest row and the numbers count up from the bottom.
                 Assert.True(Visor().Visible)
                 Dim filas As Integer = Campo(Visor(), "repeticionFilas")
                 Assert.Equal({1, filas, 1, 2}, {Celda(1, 0).beepers, Celda(filas, 0).beepers, Celda(0, 1).beepers, Celda(0, 2).beepers})
                 Assert.Equal(Celda(1, 1).Top, Celda(filas, 0).Top)
                 Assert.True(Celda(0, 1).Top > Celda(filas, 1).Top AndAlso Celda(1, 0).Left < Celda(1, 1).Left)
                 ' The application shows Splash first, with the program's title, version and copyright.
                 Dim app As Object = GetType(Principal).Assembly.GetType("PelroLix.NET.My.MyProject").GetProperty("Application", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
                 Llamar(app, "OnCreateSplashScreen")
                 Dim splash As Form = Campo(app, "SplashScreen")
                 splash.Show()
                 Application.DoEvents()
                 Assert.Equal({"Editor de Mundos de Karel", "Version 1.00", "Copyright © 2026 PelroLixNET"},
                              {Campo(splash, "ApplicationTitle").Text, Campo(splash, "Version").Text, Campo(splash, "Copyright").Text})
                 ' Closes the splash, so it does not stay open for the tests that follow.
                 splash.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub NuevoAbreUnMundoVacioEnSuPestaña()
        EnUI(Sub()
                 ' Nuevo is clicked twice, once from the menu and once from the toolbar; each
                 ' click must add a tab and select it under a new numbered untitled name.
                 Dim antes As Integer = Pestañas().TabCount
                 Menu("mniNuevo").PerformClick()
                 Dim primero As String = Pestañas().SelectedTab.Text
                 Boton(Programa, "btnNuevo").PerformClick()
                 Assert.Equal(antes + 2, Pestañas().TabCount)
                 Assert.Matches("^<Sin título \d+>$", Pestañas().SelectedTab.Text)
                 Assert.NotEqual(primero, Pestañas().SelectedTab.Text)
                 Dim m As Mundo = MundoActual()
                 ' A new world has Karel at (1, 1) with direction 1, an empty backpack and no
                 ' beepers in any cell, and the backpack box shows "0".
                 Assert.Equal({1, 1, 1, 0, 0}, {m.KarelX, m.KarelY, m.KarelD, m.bag, m.mundo.Cast(Of Integer).Sum()})
                 Assert.Equal("0", Mochila().Text)
                 Assert.Equal(Keys.Control Or Keys.N, CType(Menu("mniNuevo"), ToolStripMenuItem).ShortcutKeys)
             End Sub)
    End Sub

    <Fact>
    Public Sub AbrirAbreVariosArchivosYAvisaDeLosInvalidos()
        EnUI(Sub()
                 ' One world with 8 beepers in the backpack and 3 in cell (2, 2) is written under
                 ' all three extensions, so each format's read-back can be compared with the same
                 ' values.
                 Dim m As New Mundo With {.bag = 8}
                 m.mundo(2, 2) = 3
                 m.guardarMundo(Archivo("abrir.mdo"))
                 m.guardarMundo(Archivo("abrir.kw"))
                 m.guardarMundo(Archivo("abrir.in"))
                 ' Two files that cannot be read: a .kw holding only an unclosed fragment and a
                 ' three-byte .mdo. Each must produce one warning and no tab.
                 IO.File.WriteAllText(Archivo("roto.kw"), "<ejecucion><mundos>")
                 IO.File.WriteAllBytes(Archivo("corto.mdo"), {75, 65, 82})
                 ' Starts from a single untouched untitled world, which the first file opened
                 ' replaces rather than joins.
                 UnSoloMundoNuevo()
                 ' Through Archivo > Abrir and its dialog; the untouched untitled world gives way.
                 Respuestas(Ayudantes.Elegir(Archivo("abrir.mdo")))
                 Menu("mniAbrir").PerformClick()
                 Application.DoEvents()
                 Assert.Equal({"abrir.mdo"}, Pestañas().TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
                 ' The four paths are opened in one call. Only the valid ones get tabs, in the
                 ' order given, the two bad files give two warnings, and the last valid file ends
                 ' up selected.
                 Tab().abreMundos({Archivo("abrir.kw"), Archivo("roto.kw"), Archivo("corto.mdo"), Archivo("abrir.in")})
                 Assert.Equal({"abrir.mdo", "abrir.kw", "abrir.in"}, Pestañas().TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
                 Assert.Equal(2, Mensajes.Count)
                 Assert.All(Mensajes, Sub(texto) Assert.Contains("no es un archivo de mundo de Karel válido", texto))
                 ' The .in file, opened last, is the selected tab, and its backpack and cell (2,
                 ' 2) hold the values written above.
                 Assert.Equal({"abrir.in", "8", "3"}, {Pestañas().SelectedTab.Text, Mochila().Text, MundoActual().mundo(2, 2).ToString()})
                 ' A file already open is only selected again.
                 Tab().abreMundos({Archivo("abrir.kw")})
                 ' Opening abrir.kw again keeps the tab count at 3 and only moves the selection
                 ' back to its tab.
                 Assert.Equal({"3", "abrir.kw"}, {Pestañas().TabCount.ToString(), Pestañas().SelectedTab.Text})
                 Assert.Equal(Keys.Control Or Keys.A, CType(Menu("mniAbrir"), ToolStripMenuItem).ShortcutKeys)
             End Sub)
    End Sub

    <Fact>
    Public Sub LineaDeComandosYArrastreAbrenSoloMdoYKw()
        EnUI(Sub()
                 Dim m As New Mundo()
                 m.guardarMundo(Archivo("linea.kw"))
                 m.guardarMundo(Archivo("linea.mdo"))
                 m.guardarMundo(Archivo("linea.in"))
                 m.guardarMundo(Archivo("soltado.kw"))
                 Dim antes As Integer = Pestañas().TabCount
                 ' Of three paths passed on the command line, only the .kw and .mdo files open
                 ' (antes + 2 tabs), and one message says not all files were opened.
                 Argumentos(Archivo("linea.kw"), Archivo("linea.mdo"), Archivo("linea.in"))
                 Llamar(Programa, "CommandLineArgs")
                 Assert.Equal(antes + 2, Pestañas().TabCount)
                 Assert.Equal({"No todos los archivos fueron abiertos, algunos no son compatibles con este programa"}, Mensajes)
                 Mensajes.Clear()
                 ' When no path is compatible, no tab opens and a different message says none
                 ' were.
                 Argumentos(Archivo("linea.in"))
                 Llamar(Programa, "CommandLineArgs")
                 Assert.Equal({"Ninguno de los archivos son compatibles con este programa"}, Mensajes)
                 ' Clears the arguments before the drag test, so they cannot affect it.
                 Argumentos()
                 Dim datos As New DataObject(DataFormats.FileDrop, New String() {Archivo("soltado.kw")})
                 ' A file-drop payload with a single .kw path; DragEnter must offer Copy, and the
                 ' drop then opens the file in a selected tab.
                 Dim entrada As New DragEventArgs(datos, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                 Llamar(Programa, "OnDragEnter", entrada)
                 Assert.Equal(DragDropEffects.Copy, entrada.Effect)
                 Llamar(Programa, "OnDragDrop", entrada)
                 Assert.Equal("soltado.kw", Pestañas().SelectedTab.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub GuardarPideNombreAlSinTituloYDespuesUsaSuRuta()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 ' Choosing 6 beepers puts an asterisk on the tab. The first save of an untitled
                 ' world asks for a name through the dialog, and the tab then takes the chosen
                 ' file name.
                 Elegir(4, 3, PopUpMenuCuadro.mni6)
                 Assert.EndsWith("*", Pestañas().SelectedTab.Text)
                 Respuestas(Ayudantes.Elegir(Archivo("guardar.kw")))
                 Menu("mniGuardar").PerformClick()
                 Application.DoEvents()
                 Assert.Equal("guardar.kw", Pestañas().SelectedTab.Text)
                 Assert.Equal(6, Guardado("guardar.kw").mundo(4, 3))
                 ' Titled: written to its own path in its own format, with no dialog.
                 Elegir(4, 3, PopUpMenuCuadro.mni2)
                 ' Now that the world has a path, the toolbar save writes 2 straight to guardar.kw
                 ' without asking or warning, and clears the world's changed flag.
                 Boton(Programa, "btnGuardar").PerformClick()
                 Assert.Equal("guardar.kw", Pestañas().SelectedTab.Text)
                 Assert.Equal(2, Guardado("guardar.kw").mundo(4, 3))
                 Assert.Empty(Mensajes)
                 Assert.False(m.mundoModificado)
                 Assert.Equal(Keys.Control Or Keys.G, CType(Menu("mniGuardar"), ToolStripMenuItem).ShortcutKeys)
             End Sub)
    End Sub

    <Fact>
    Public Sub GuardarFallidoAvisaYConservaLaMarca()
        EnUI(Sub()
                 ' The world is opened from a folder that is then deleted, so the next save has
                 ' nowhere to write.
                 Dim carpeta As String = IO.Directory.CreateDirectory(Archivo("quitada")).FullName
                 Dim ruta As String = IO.Path.Combine(carpeta, "fallo.mdo")
                 Call New Mundo().guardarMundo(ruta)
                 Tab().abreMundos({ruta})
                 IO.Directory.Delete(carpeta, True)
                 Elegir(2, 2, PopUpMenuCuadro.mni1)
                 Menu("mniGuardar").PerformClick()
                 ' A failed save gives exactly one "no puede guardarse" warning, and the asterisk
                 ' and the changed flag both stay, since nothing was written.
                 Assert.Single(Mensajes)
                 Assert.Contains("no puede guardarse", Mensajes(0))
                 Assert.Equal("fallo.mdo*", Pestañas().SelectedTab.Text)
                 Assert.True(MundoActual().mundoModificado)
             End Sub)
    End Sub

    <Fact>
    Public Sub GuardarComoEscribeElFormatoDeLaExtension()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 ' Sets a top wall on (3, 3), infinite beepers on (5, 5) and Karel facing south on
                 ' (7, 2). Saving as .mdo must keep walls, beepers and Karel, which the read-back
                 ' shows as (7, 2) with direction 4.
                 Pulsar(CeldaDelMundo(3, 3), MouseButtons.Left, 15, 1)
                 Elegir(5, 5, PopUpMenuCuadro.mniINF)
                 Elegir(7, 2, PopUpMenuCuadro.mniSur)
                 Respuestas(Ayudantes.Elegir(Archivo("como.mdo")))
                 Boton(Programa, "btnGuardarComo").PerformClick()
                 Application.DoEvents()
                 Assert.Equal("como.mdo", Pestañas().SelectedTab.Text)
                 Dim leido As Mundo = Guardado("como.mdo")
                 Assert.Equal(m.paredes, leido.paredes)
                 Assert.Equal(m.mundo, leido.mundo)
                 Assert.Equal({7, 2, 4}, {leido.KarelX, leido.KarelY, leido.KarelD})
             End Sub)
    End Sub

    <Fact>
    Public Sub CerrarPreguntaPorLosCambiosYNuncaDejaCeroMundos()
        EnUI(Sub()
                 UnSoloMundoNuevo()
                 Call New Mundo().guardarMundo(Archivo("cerrar.kw"))
                 Tab().abreMundos({Archivo("cerrar.kw")})
                 Elegir(3, 3, PopUpMenuCuadro.mni4)
                 ' Cancel leaves the world open and still marked, after exactly one question
                 ' naming the file.
                 Respuestas(Responder(DialogResult.Cancel))
                 Menu("mniCerrar").PerformClick()
                 Assert.Equal("¿Desea guardar cambios en el mundo cerrar.kw antes de cerrarlo?", Mensajes.Single())
                 Assert.Equal("cerrar.kw*", Pestañas().SelectedTab.Text)
                 ' Sí saves first, then closes.
                 Respuestas(Responder(DialogResult.Yes))
                 ' Yes saves the world (cell (3, 3) reads 4 from disk) and then closes it. That
                 ' was the last tab, so a new untitled one is selected.
                 Boton(Programa, "btnCerrar").PerformClick()
                 Assert.Equal(4, Guardado("cerrar.kw").mundo(3, 3))
                 Assert.Matches("^<Sin título \d+>$", Pestañas().SelectedTab.Text)
                 ' No closes without saving; closing the last world opens a new one.
                 Elegir(3, 3, PopUpMenuCuadro.mni9)
                 Dim nombre As String = Pestañas().SelectedTab.Text
                 ' No discards the 9 beepers. Closing the last world replaces it with a new
                 ' untitled one under another name, with cell (3, 3) empty.
                 Respuestas(Responder(DialogResult.No))
                 Tab().cerrarMundoActual()
                 Assert.Equal(1, Pestañas().TabCount)
                 Assert.NotEqual(nombre, Pestañas().SelectedTab.Text)
                 Assert.Equal(0, MundoActual().mundo(3, 3))
                 Assert.Equal(Keys.Control Or Keys.F4, CType(Menu("mniCerrar"), ToolStripMenuItem).ShortcutKeys)
             End Sub)
    End Sub

    <Fact>
    Public Sub SalirPreguntaPorCadaMundoModificado()
        EnUI(Sub()
                 UnSoloMundoNuevo()
                 Call New Mundo().guardarMundo(Archivo("salir1.mdo"))
                 Call New Mundo().guardarMundo(Archivo("salir2.kw"))
                 Tab().abreMundos({Archivo("salir1.mdo")})
                 ' Two file worlds are changed, one .mdo and one .kw. The untitled world from
                 ' UnSoloMundoNuevo was replaced when salir1.mdo opened, so only these two can be
                 ' asked about.
                 Elegir(2, 2, PopUpMenuCuadro.mni3)
                 Tab().abreMundos({Archivo("salir2.kw")})
                 Elegir(2, 2, PopUpMenuCuadro.mni5)
                 ' Cancelar keeps the program open.
                 Respuestas(Responder(DialogResult.Cancel))
                 Programa.Close()
                 Application.DoEvents()
                 Assert.True(Programa.Visible)
                 Assert.Single(Mensajes)
                 ' Sí for each world saves that world, and the program may close.
                 Respuestas(Responder(DialogResult.Yes), Responder(DialogResult.Yes))
                 Assert.True(Programa.sePuedeCerrar())
                 Assert.Equal(3, Mensajes.Count)
                 Assert.Equal({3, 5}, {Guardado("salir1.mdo").mundo(2, 2), Guardado("salir2.kw").mundo(2, 2)})
             End Sub)
    End Sub

    <Fact>
    Public Sub UnClicCercaDeUnLadoCambiaEsaParedEnAmbasCeldas()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 ' A click at y = 1 is near the top edge of world cell (3, 2). It sets bit 1 on
                 ' that cell and bit 4 on cell (3, 3) above it, so the wall they share is recorded
                 ' on both sides.
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 15, 1)
                 Assert.Equal({1, 4}, {m.paredes(3, 2), m.paredes(3, 3)})
                 Assert.Equal({1, 4}, {CeldaDelMundo(3, 2).paredes, CeldaDelMundo(3, 3).paredes})
                 Assert.EndsWith("*", Pestañas().SelectedTab.Text)
                 ' A second click on the same edge toggles the wall off on both cells.
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 15, 2)
                 Assert.Equal({0, 0}, {m.paredes(3, 2), m.paredes(3, 3)})
                 ' A click at x = 27 is near the right edge. It sets bit 2 on (3, 2) and bit 8 on
                 ' its right neighbour (4, 2).
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 27, 15)
                 Assert.Equal({2, 8}, {m.paredes(3, 2), m.paredes(4, 2)})
                 ' The middle of a cell is no wall, and the outer walls stay.
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 15, 15)
                 ' Clicks on the left and bottom edges of (1, 1) leave its value at 12, which
                 ' holds bits 8 and 4; the grid's outer walls are not removed.
                 Pulsar(CeldaDelMundo(1, 1), MouseButtons.Left, 1, 15)
                 Pulsar(CeldaDelMundo(1, 1), MouseButtons.Left, 15, 28)
                 Assert.Equal({2, 12}, {m.paredes(3, 2), m.paredes(1, 1)})
                 ' On the robot's own cell, the click reaches the cell below it once.
                 Pulsar(Visor().karelDib, MouseButtons.Left, 28, 15)
                 Assert.Equal({12 Or 2, 4 Or 8}, {m.paredes(1, 1), m.paredes(2, 1)})
                 Assert.Equal(12 Or 2, CeldaDelMundo(1, 1).paredes)
                 ' With every cell of the grid shown, the rightmost column and, scrolled up, the bottom
                 ' row have no screen neighbour beyond them.
                 Dim filas As Integer = Campo(Visor(), "repeticionFilas"), columnas As Integer = Campo(Visor(), "repeticionColumnas")
                 Assert.Equal({visorMundo.TAMAÑO_FILAS, visorMundo.TAMAÑO_COLUMNAS}, {filas, columnas})
                 ' The top-right screen cell is world cell (columnas, filas). Its right-edge wall
                 ' must still reach world column columnas + 1, which is off screen.
                 Pulsar(Celda(1, columnas), MouseButtons.Left, 28, 15)
                 Assert.Equal({2, 8}, {m.paredes(columnas, filas), m.paredes(columnas + 1, filas)})
                 Dim vertical As VScrollBar = Campo(Visor(), "barVertical")
                 ' The vertical bar runs over negative values, so lowering it by one moves the
                 ' view up one row. The bottom screen row is then world row 2, and a bottom-edge
                 ' click must still set bit 1 on row 1, which is now hidden.
                 vertical.Value -= 1
                 Visor().dibujaMundo()
                 Pulsar(Celda(filas, 2), MouseButtons.Left, 15, 28)
                 Assert.Equal({4, 1}, {m.paredes(2, 2), m.paredes(2, 1) And 1})
                 ' Restores the scroll position and redraws, so later tests start from the default
                 ' view.
                 vertical.Value += 1
                 Visor().dibujaMundo()
             End Sub)
    End Sub

    <Fact>
    Public Sub LaParedLargaUneDosClicsEnUnaLinea()
        EnUI(Sub()
                 ' With "always put walls" on, a long wall only adds sides. The wall already set
                 ' between (4, 5) and (4, 6) stays rather than being toggled off.
                 Call New PreferenciasXML With {.siemprePonerParedes = True}.aplicarPreferencias()
                 Dim m As Mundo = MundoNuevo()
                 m.paredes(4, 5) = 1 : m.paredes(4, 6) = 4
                 Visor().dibujaMundo()
                 ' The menu item and the toolbar button share one state: checking one from the
                 ' menu shows on the button, and clicking the button later unchecks the menu item.
                 Menu("mniPared").PerformClick()
                 Assert.True(CType(Boton(Tab(), "btnPared"), ToolStripButton).Checked)
                 ' Two top-edge clicks on row 5, from x = 2 to x = 6, place the wall on every cell
                 ' between them. That gives 5 cells with bit 1, and the row above gets bit 4.
                 Pulsar(CeldaDelMundo(2, 5), MouseButtons.Left, 15, 1)
                 Pulsar(CeldaDelMundo(6, 5), MouseButtons.Left, 15, 1)
                 ' Siempre poner paredes keeps the wall that was there.
                 Assert.All(Enumerable.Range(2, 5), Sub(x) Assert.Equal({1, 4}, {m.paredes(x, 5), m.paredes(x, 6)}))
                 Assert.Equal(4, CeldaDelMundo(4, 6).paredes)
                 Assert.Equal(Keys.Control Or Keys.P, CType(Menu("mniPared"), ToolStripMenuItem).ShortcutKeys)
                 Boton(Tab(), "btnPared").PerformClick()
                 Assert.False(CType(Menu("mniPared"), ToolStripMenuItem).Checked)
             End Sub)
    End Sub

    <Fact>
    Public Sub LaParedLargaAlternaEnModoAlternar()
        EnUI(Sub()
                 Call New PreferenciasXML With {.siemprePonerParedes = False}.aplicarPreferencias()
                 Dim m As Mundo = MundoNuevo()
                 m.paredes(3, 4) = 2 : m.paredes(4, 4) = 8
                 Visor().dibujaMundo()
                 ' In toggle mode, two right-edge clicks from (3, 2) to (3, 6) flip each wall on
                 ' the line. The one already present at y = 4 turns off and the others turn on, on
                 ' both columns 3 and 4.
                 Boton(Tab(), "btnPared").PerformClick()
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 28, 15)
                 Pulsar(CeldaDelMundo(3, 6), MouseButtons.Left, 28, 15)
                 ' Switching the long-wall mode off again makes the next single click act as a
                 ' plain toggle, which removes the wall at (3, 2).
                 Boton(Tab(), "btnPared").PerformClick()
                 Assert.Equal({2, 2, 0, 2, 2}, Enumerable.Range(2, 5).Select(Function(y) m.paredes(3, y)))
                 Assert.Equal({8, 8, 0, 8, 8}, Enumerable.Range(2, 5).Select(Function(y) m.paredes(4, y)))
                 ' A single click on a wall removes it in this mode.
                 Pulsar(CeldaDelMundo(3, 2), MouseButtons.Left, 28, 15)
                 Assert.Equal(0, m.paredes(3, 2))
             End Sub)
    End Sub

    <Fact>
    Public Sub ElMenuDeLaCeldaPoneZumbadores()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 Elegir(3, 2, PopUpMenuCuadro.mni7)
                 Assert.Equal({7, 7}, {m.mundo(3, 2), CeldaDelMundo(3, 2).beepers})
                 ' The green box is centred in the cell, and wider for three characters.
                 Dim caja As PictureBox = Campo(CeldaDelMundo(3, 2), "imgGreen")
                 ' For a one-digit count, the green box is 18 by 14 at (6, 8); 6 + 18 + 6 = 30 and
                 ' 8 + 14 + 8 = 30, so it sits centred in the 30-pixel cell.
                 Assert.Equal(New Rectangle(6, 8, 18, 14), caja.Bounds)
                 Elegir(3, 2, PopUpMenuCuadro.mniINF)
                 Assert.Equal(Mundo.INFINITO, m.mundo(3, 2))
                 Assert.Equal("INF", Campo(CeldaDelMundo(3, 2), "lblBeepers").Text)
                 ' With "INF", the box grows wider than 18 but stays centred: twice its left plus
                 ' its width still equals 30.
                 Assert.True(caja.Width > 18 AndAlso caja.Left * 2 + caja.Width = 30)
                 ' Zero beepers removes the count from the world and hides the green box.
                 Elegir(3, 2, PopUpMenuCuadro.mni0)
                 Assert.Equal(0, m.mundo(3, 2))
                 Assert.False(Campo(CeldaDelMundo(3, 2), "imgGreen").Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub LaCajaDeZumbadoresAplicaCancelaYAvanza()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 Dim caja As TextBox = Campo(Visor(), "txtBeepers")
                 Elegir(2, 3, PopUpMenuCuadro.mniN)
                 Assert.True(caja.Visible)
                 ' The edit box opens centred horizontally over the chosen cell.
                 Assert.Equal(CeldaDelMundo(2, 3).Bounds.Left + (30 - caja.Width) \ 2, caja.Left)
                 caja.Text = "250"
                 ' Enter applies the value and hides the box; 250 is stored as 100.
                 Tecla(caja, Keys.Enter)
                 Assert.False(caja.Visible)
                 Assert.Equal(100, m.mundo(2, 3))
                 Elegir(2, 3, PopUpMenuCuadro.mniN)
                 caja.Text = "5"
                 ' Escape closes the box without applying, so the cell keeps 100.
                 Tecla(caja, Keys.Escape)
                 Assert.Equal(100, m.mundo(2, 3))
                 ' Arrows apply and move to the next cell; INF means unlimited.
                 Elegir(2, 3, PopUpMenuCuadro.mniN)
                 caja.Text = "inf"
                 ' Right applies "inf" to (2, 3) and moves to (3, 3); Up applies 12 there and
                 ' moves to (3, 4); Enter with "x" leaves (3, 4) at 0.
                 Tecla(caja, Keys.Right)
                 caja.Text = "12"
                 Tecla(caja, Keys.Up)
                 caja.Text = "x"
                 Tecla(caja, Keys.Enter)
                 Assert.Equal({Mundo.INFINITO, 12, 0}, {m.mundo(2, 3), m.mundo(3, 3), m.mundo(3, 4)})
                 ' Past the last visible column the view scrolls one column.
                 Dim barra As HScrollBar = Campo(Visor(), "barHorizontal")
                 Dim columnas As Integer = Campo(Visor(), "repeticionColumnas")
                 ' From the last visible column, Right applies the value and scrolls the
                 ' horizontal bar to 1. The box moves on to column columnas + 1, which Enter then
                 ' fills with 2.
                 Elegir(columnas, 1, PopUpMenuCuadro.mniN)
                 caja.Text = "1"
                 Tecla(caja, Keys.Right)
                 Assert.Equal(1, barra.Value)
                 caja.Text = "2"
                 Tecla(caja, Keys.Enter)
                 Assert.Equal({1, 2}, {m.mundo(columnas, 1), m.mundo(columnas + 1, 1)})
                 barra.Value = 0
                 Visor().dibujaMundo()
             End Sub)
    End Sub

    <Fact>
    Public Sub ElMenuDeLaCeldaPoneAKarel()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 Elegir(5, 4, PopUpMenuCuadro.mniEste)
                 ' Choosing Este puts Karel on (5, 4) facing east, moves the robot's picture onto
                 ' that cell and marks the tab as changed. Choosing Oeste on the same cell only
                 ' turns him.
                 Assert.Equal({5, 4, CInt(Direccion.ESTE)}, {m.KarelX, m.KarelY, m.KarelD})
                 Assert.Equal(CeldaDelMundo(5, 4).Location, Visor().karelDib.Location)
                 Assert.EndsWith("*", Pestañas().SelectedTab.Text)
                 Elegir(5, 4, PopUpMenuCuadro.mniOeste)
                 Assert.Equal(CInt(Direccion.OESTE), m.KarelD)
             End Sub)
    End Sub

    <Fact>
    Public Sub LaMochilaAceptaNumerosEInfinito()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 ' 70000 is above the limit, so the backpack becomes 65535 and the box shows
                 ' INFINITO. Text that is not a number keeps the previous 42, and an empty box
                 ' gives 0.
                 Mochila().Text = "70000"
                 Tecla(Mochila(), Keys.Enter)
                 Assert.Equal({"INFINITO", "65535"}, {Mochila().Text, m.bag.ToString()})
                 Mochila().Text = "42"
                 Tecla(Mochila(), Keys.Enter)
                 Mochila().Text = "muchos"
                 Tecla(Mochila(), Keys.Enter)
                 Assert.Equal({"42", "42"}, {Mochila().Text, m.bag.ToString()})
                 Mochila().Text = ""
                 Tecla(Mochila(), Keys.Enter)
                 Assert.Equal(0, m.bag)
                 Boton(Tab(), "btnINFINITO").PerformClick()
                 Assert.Equal({"INFINITO", "65535"}, {Mochila().Text, m.bag.ToString()})
             End Sub)
    End Sub

    <Fact>
    Public Sub LocalizarAKarelLlevaLaVistaHastaEl()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 ' Karel is moved to (80, 90), far outside the first view, so his picture is
                 ' hidden until Localizar scrolls the view to his cell.
                 m.KarelX = 80 : m.KarelY = 90
                 Visor().dibujaMundo()
                 Assert.False(Visor().karelDib.Visible)
                 Menu("mniLocalizar").PerformClick()
                 Assert.True(Visor().karelDib.Visible)
                 Assert.Equal(Visor().karelDib.Location, CeldaDelMundo(80, 90).Location)
                 m.KarelX = 1 : m.KarelY = 1
                 Visor().dibujaMundo()
                 Boton(Tab(), "btnLocalizarAKarel").PerformClick()
                 Assert.Equal(Visor().karelDib.Location, CeldaDelMundo(1, 1).Location)
                 ' A window too low for LargeChange - 1 rows still brings a middle row into view.
                 Dim tamaño As Size = Programa.Size
                 ' An 800 by 430 window shows too few rows for the usual centring step. Locating
                 ' Karel at row 50 must still bring his picture into view, and the original size
                 ' is then restored.
                 Programa.Size = New Size(800, 430)
                 Application.DoEvents()
                 m.KarelX = 5 : m.KarelY = 50
                 Visor().dibujaMundo()
                 Boton(Tab(), "btnLocalizarAKarel").PerformClick()
                 Assert.True(Visor().karelDib.Visible)
                 Programa.Size = tamaño
                 Application.DoEvents()
                 Assert.Equal(Keys.Control Or Keys.B, CType(Menu("mniLocalizar"), ToolStripMenuItem).ShortcutKeys)
             End Sub)
    End Sub

    <Fact>
    Public Sub MundoSiguienteYAnteriorDanLaVuelta()
        EnUI(Sub()
                 Dim primero As Mundo = MundoNuevo()
                 primero.bag = 11
                 Dim segundo As Mundo = MundoNuevo()
                 segundo.bag = 22
                 ' Anterior from the first tab wraps around to the last one, and Siguiente from
                 ' the last wraps back to the first. Each switch loads that world's backpack into
                 ' the box.
                 Pestañas().SelectedIndex = 0
                 Menu("mniMundoAnterior").PerformClick()
                 Assert.Equal(Pestañas().TabCount - 1, Pestañas().SelectedIndex)
                 Assert.Same(segundo, MundoActual())
                 Assert.Equal("22", Mochila().Text)
                 Menu("mniMundoSiguiente").PerformClick()
                 Assert.Equal(0, Pestañas().SelectedIndex)
                 ' The two MundoNuevo calls left primero second from the end, which makes this tab
                 ' the first world again.
                 Pestañas().SelectedIndex = Pestañas().TabCount - 2
                 Assert.Same(primero, MundoActual())
                 Assert.Equal("11", Mochila().Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub LasBarrasMuevenLaVistaYLaVentanaLaRedimensiona()
        EnUI(Sub()
                 Dim m As Mundo = MundoNuevo()
                 m.mundo(20, 30) = 9
                 Dim horizontal As HScrollBar = Campo(Visor(), "barHorizontal")
                 Dim vertical As VScrollBar = Campo(Visor(), "barVertical")
                 ' Scrolling by 15 columns makes the first column label 16. Setting the vertical
                 ' bar to -30 makes the bottom row label 2 - LargeChange - Value, which is 32 -
                 ' LargeChange. At the default Value of 1 - LargeChange, the same formula gives 1.
                 horizontal.Value = 15
                 Llamar(horizontal, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 15))
                 vertical.Value = -30
                 Llamar(vertical, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, -30))
                 Dim filas As Integer = Campo(Visor(), "repeticionFilas")
                 Assert.Equal({16, 32 - vertical.LargeChange}, {Celda(0, 1).beepers, Celda(1, 0).beepers})
                 Assert.Equal(9, CeldaDelMundo(20, 30).beepers)
                 horizontal.Value = 0 : vertical.Value = 1 - vertical.LargeChange
                 Visor().dibujaMundo()
                 ' A smaller window shows fewer rows, and the viewer keeps to the client area; a view one
                 ' column before the end stays there.
                 horizontal.Value = horizontal.Maximum - horizontal.LargeChange
                 Dim tamaño As Size = Programa.Size
                 Programa.Size = New Size(800, 430)
                 Application.DoEvents()
                 ' After the resize, the viewer runs from its top down to the bottom of the client
                 ' area and shows fewer rows, so the old last row is hidden. The original row
                 ' count comes back once the size is restored.
                 Assert.Equal(Programa.ClientSize.Height - Visor().Top, Visor().Height)
                 Assert.True(CInt(Campo(Visor(), "repeticionFilas")) < filas)
                 Assert.False(Celda(filas, 1).Visible)
                 Assert.Equal(horizontal.Maximum - horizontal.LargeChange, horizontal.Value)
                 horizontal.Value = 0
                 Programa.Size = tamaño
                 Application.DoEvents()
                 Assert.Equal(filas, CInt(Campo(Visor(), "repeticionFilas")))
             End Sub)
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraTituloVersionYCopyright()
        EnUI(Sub()
                 Dim textos As String() = Nothing
                 ' The queued answer reads the three labels from the About form that opens, then
                 ' presses its Aceptar button to close it.
                 Respuestas(Sub(f)
                                textos = {f.Controls("ApplicationTitle").Text, f.Controls("Version").Text, f.Controls("Copyright").Text}
                                CType(f.Controls("btnAceptar"), Button).PerformClick()
                            End Sub)
                 Menu("mniAcercaDe").PerformClick()
                 Assert.Equal({"Editor de Mundos de Karel", "Version 1.00", "Copyright © 2026 PelroLixNET"}, textos)
             End Sub)
    End Sub

    <Theory>
    <InlineData(15, 0, 1)>
    <InlineData(15, 4, 1)>
    <InlineData(29, 15, 2)>
    <InlineData(25, 15, 2)>
    <InlineData(15, 29, 4)>
    <InlineData(0, 15, 8)>
    <InlineData(3, 10, 8)>
    <InlineData(27, 26, 2)>
    <InlineData(15, 15, 0)>
    <InlineData(9, 20, 0)>
    Public Sub ElLadoMasCercanoDelClicEsLaPared(ByVal x As Integer, ByVal y As Integer, ByVal pared As Integer)
        ' Each case maps a pixel in the 30-pixel cell to the side nearest to it: 1 top, 2 right, 4
        ' bottom, 8 left. Points near the middle, such as (15, 15) or (9, 20), give 0, which means
        ' no wall.
        Assert.Equal(pared, PosicionParedes.paredes(x, y))
    End Sub
End Class
