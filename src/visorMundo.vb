''' <summary>
''' Shows a scrollable window onto a square Karel world and lets the user edit it: beepers through a
''' floating text box, walls by clicking cell sides, and Karel's position through cuadro's shared
''' events. A fixed grid of cuadro controls is built once, and each redraw copies the slice of the
''' Mundo picked by the two scroll bars into it, so every edit must turn a display row and column
''' back into world coordinates. World y grows upward while display rows grow downward, which is why
''' the vertical bar runs over negative values. cargaMundo must come before any redraw, and
''' dimensionaMundo sets how many rows and columns show.
''' </summary>
Public Class visorMundo

    ''' <summary>
    ''' Shared switch for long walls: when True, a long-wall click never removes a side and a span
    ''' only adds walls; when False, each cell between the two ends has its wall toggled.
    ''' </summary>
    Public Shared MODO_PARED_LARGA As Boolean = True

    ''' <summary>
    ''' Upper limits on the rows and columns shown; the cuadro grid is built from them at Load.
    ''' </summary>
    Public Shared TAMAÑO_FILAS As Integer = 20
    Public Shared TAMAÑO_COLUMNAS As Integer = 40
    Private Const TAMAÑO_CUADRO As Integer = cuadro.TAMAÑO
    Private Const MAX_MUNDO As Integer = Mundo.TAMAÑO
    ''' <summary>
    ''' Squares taken off what fits in the control when dimensionaMundo works out the grid size.
    ''' </summary>
    Private Const FILAS_QUITAR As Integer = 2
    Private Const COLUMNAS_QUITAR As Integer = 2

    ''' <summary>
    ''' Rows and columns shown now; 1 until dimensionaMundo runs, and the resize overload of
    ''' dibujaMundo relies on them still holding the old size.
    ''' </summary>
    Private repeticionFilas As Integer = 1
    Private repeticionColumnas As Integer = 1

    ''' <summary>
    ''' Indexed (fila, columna) with fila 1 at the top; row 0 holds the column numbers and column 0
    ''' the row numbers.
    ''' </summary>
    Private mundoDibujado(,) As cuadro

    Public karelDib As New KarelDibujable

    ''' <summary>
    ''' World being edited, set by cargaMundo; edits write straight into that shared object.
    ''' </summary>
    Private mundoCompleto As Mundo
    Private paredLarga As Boolean = False

    ''' <summary>
    ''' First end of a pending long wall, named by a cell: its north side when horizontal, its east
    ''' side when vertical; ultimaX = -1 means none is pending.
    ''' </summary>
    Private ultimaX As Integer
    Private ultimaY As Integer
    Private ultimaCoordenadaHorizontal As Boolean


#Region "Eventos"


#Region "Barras"


    ''' <summary>
    ''' Scrolling redraws the slice, then commits and closes any open beeper editor.
    ''' </summary>
    Private Sub barHorizontal_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles barHorizontal.Scroll
        dibujaMundo()
        aplicaCambiosTextBox(Keys.Enter)
    End Sub
    Private Sub barVertical_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles barVertical.Scroll
        dibujaMundo()
        aplicaCambiosTextBox(Keys.Enter)
    End Sub


#End Region


    ''' <summary>
    ''' Display row and column turn into world coordinates: with 20 rows, getMinimaFilaVisible 0 and
    ''' the bar at 5, fila 1, columna 3 is x 8, y 20.
    ''' </summary>
    Private Sub beepersCambiados(ByVal fila As Integer, ByVal columna As Integer, ByVal beepers As Integer, ByVal paredes As Integer)

        Dim x As Integer = barHorizontal.Value + columna
        Dim y As Integer = repeticionFilas + getMinimaFilaVisible() - fila + 1

        mundoCompleto.mundo(x, y) = beepers
        mundoCompleto.mundoModificado = True

        ' Commits any open editor; when aplicaCambiosTextBox itself made this call the tag already
        ' reads "0_0", so the nested call returns at once.
        aplicaCambiosTextBox(Keys.Enter)
        actualizaKarel()

    End Sub


    ''' <summary>
    ''' Same display-to-world conversion as beepersCambiados; Karel's marker is then moved to match.
    ''' </summary>
    Private Sub cambiaPosicionKarel(ByVal fila As Integer, ByVal columna As Integer, ByVal direccionKarel As Direccion)

        Dim y As Integer = repeticionFilas + getMinimaFilaVisible() - fila + 1
        Dim x As Integer = barHorizontal.Value + columna

        mundoCompleto.KarelX = x
        mundoCompleto.KarelY = y
        mundoCompleto.KarelD = direccionKarel
        mundoCompleto.mundoModificado = True

        actualizaKarel()
    End Sub



    ''' <summary>
    ''' Opens the beeper editor over the cell.
    ''' </summary>
    Private Sub Nbeepers(ByVal fila As Integer, ByVal columna As Integer, ByVal beepers As Integer, ByVal paredes As Integer)
        mueveTextBox(fila, columna)
    End Sub


    Private Sub paredClickeada(ByVal fila As Integer, ByVal columna As Integer, ByVal beepers As Integer, ByVal paredes As Integer)
        actualizaParedes(fila, columna, paredes)
    End Sub


#Region "txtBeepers"

    ''' <summary>
    ''' Handled keeps the text box from acting on these keys itself, such as moving the caret on
    ''' arrows.
    ''' </summary>
    Private Sub txtBeepers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBeepers.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down, Keys.Right, Keys.Left
                aplicaCambiosTextBox(e.KeyCode)
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Losing focus commits what was typed, as Enter does.
    ''' </summary>
    Private Sub txtBeepers_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBeepers.Leave
        aplicaCambiosTextBox(Keys.Enter)
    End Sub


#End Region


    Private Sub visorMundo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set first so getMinimaFilaVisible returns 0 and the bottom row, y 1, is in view.
        barVertical.Value = 0 - barVertical.LargeChange + 1

        ' Upper bounds sit one past the limits; inicializaMundo fills indices 0 through the
        ' limits.
        ReDim mundoDibujado(TAMAÑO_FILAS + 1, TAMAÑO_COLUMNAS + 1)

        ' cuadro raises these as shared events, so one set of handlers serves every cell.
        AddHandler cuadro.Nbeepers, AddressOf Nbeepers
        AddHandler cuadro.paredClickeada, AddressOf paredClickeada
        AddHandler cuadro.beepersCambiados, AddressOf beepersCambiados
        AddHandler cuadro.karelMovido, AddressOf cambiaPosicionKarel

        karelDib.Location = New Point(0, 0)
        ' Added before the cells, so it stays above them in the z-order.
        Me.Controls.Add(karelDib)

        ' Cells must exist before dimensionaMundo shows or hides them; no world is loaded yet, so
        ' only sizes are set.
        inicializaMundo()
        dimensionaMundo()

    End Sub


#End Region


    ''' <summary>
    ''' Karel shows only when in view: y in getMinimaFilaVisible + 1 to getMinimaFilaVisible +
    ''' repeticionFilas, x in bar + 1 to bar + repeticionColumnas.
    ''' </summary>
    Private Sub actualizaKarel()

        Dim x As Integer = mundoCompleto.KarelX
        Dim y As Integer = mundoCompleto.KarelY

        If y > repeticionFilas + getMinimaFilaVisible() Or y <= getMinimaFilaVisible() Or x > barHorizontal.Value + repeticionColumnas Or x <= barHorizontal.Value Then
            karelDib.Visible = False
        Else
            ' World to display: with 20 rows, minimum 10 and the bar at 5, Karel at (8, 15) lands
            ' at fila 16, columna 3.
            y = repeticionFilas - (y - getMinimaFilaVisible()) + 1
            x = x - barHorizontal.Value

            karelDib.actualizar(mundoDibujado(y, x), y, x, mundoCompleto.KarelD)

        End If

    End Sub

    ''' <summary>
    ''' Applies a clicked cell's new wall mask: in long-wall mode it first finds which side changed,
    ''' then keeps the world border closed and copies each side onto the neighbouring cell, in the
    ''' world and on screen.
    ''' </summary>
    Private Sub actualizaParedes(ByVal fila As Integer, ByVal columna As Integer, ByVal paredes As Integer)
        Dim x As Integer = barHorizontal.Value + columna
        Dim y As Integer = repeticionFilas + getMinimaFilaVisible() - fila + 1
        Dim pN As Boolean = (paredes And Direccion.NORTE) > 0
        Dim pS As Boolean = (paredes And Direccion.SUR) > 0
        Dim pE As Boolean = (paredes And Direccion.ESTE) > 0
        Dim pO As Boolean = (paredes And Direccion.OESTE) > 0

        ' The side that differs from the stored mask is the one clicked; its boundary is named by
        ' the cell on whose north or east side it lies, so a south side becomes the north side of
        ' y - 1 and a west side the east side of x - 1.
        If paredLarga Then

            Dim pAnterior As Integer = mundoCompleto.paredes(x, y)
            Dim _x As Integer = x
            Dim _y As Integer = y
            Dim esHorizontal As Boolean = False


            If ((pAnterior And Direccion.SUR) > 0) <> pS Then
                esHorizontal = True
                _y -= 1

                ' In this mode a click that cleared the side puts it back, so long-wall clicks
                ' only add walls.
                If MODO_PARED_LARGA And pS = False Then
                    pS = True
                    paredes += Direccion.SUR
                    mundoDibujado(fila, columna).cambiaPared(Direccion.SUR, True)
                End If
            End If


            If ((pAnterior And Direccion.NORTE) > 0) <> pN Then
                esHorizontal = True

                If MODO_PARED_LARGA And pN = False Then
                    pN = True
                    paredes += Direccion.NORTE
                    mundoDibujado(fila, columna).cambiaPared(Direccion.NORTE, True)
                End If
            End If
            If ((pAnterior And Direccion.OESTE) > 0) <> pO Then
                esHorizontal = False
                _x -= 1
                If MODO_PARED_LARGA And pO = False Then
                    pO = True
                    paredes += Direccion.OESTE
                    mundoDibujado(fila, columna).cambiaPared(Direccion.OESTE, True)
                End If
            End If

            If ((pAnterior And Direccion.ESTE) > 0) <> pE Then
                esHorizontal = False
                If MODO_PARED_LARGA And pE = False Then
                    pE = True
                    paredes += Direccion.ESTE
                    mundoDibujado(fila, columna).cambiaPared(Direccion.ESTE, True)
                End If
            End If


            ' Two clicks with the same orientation on the same line draw the wall between them; a
            ' first click, a change of orientation or a different line makes this click the new
            ' first end.
            If ultimaX = -1 Or ultimaCoordenadaHorizontal <> esHorizontal Then
                ultimaX = _x
                ultimaY = _y
                ultimaCoordenadaHorizontal = esHorizontal

            ElseIf ultimaCoordenadaHorizontal Then 'ahora encuentra si estan en la misma coordenada vertical y si se tocan.

                If _y = ultimaY Then
                    dibujaParedLargaHorizontal(ultimaX, ultimaY, _x)
                    ultimaX = -1 'para romper el ciclo.

                Else
                    ultimaX = _x
                    ultimaY = _y
                    ultimaCoordenadaHorizontal = esHorizontal
                End If

            Else

                If _x = ultimaX Then
                    dibujaParedLargaVertical(ultimaX, ultimaY, _y)
                    ultimaX = -1 'para romper el ciclo.

                Else
                    ultimaX = _x
                    ultimaY = _y
                    ultimaCoordenadaHorizontal = esHorizontal
                End If

            End If

        End If


        ' A cell on the world's outer edge keeps its border wall, so clicking one off is undone
        ' here.
        If y = 1 And pS = False Then
            pS = True
            paredes += Direccion.SUR
            mundoDibujado(fila, columna).cambiaPared(Direccion.SUR, True)
        End If

        If y = MAX_MUNDO And pN = False Then
            pN = True
            paredes += Direccion.NORTE
            mundoDibujado(fila, columna).cambiaPared(Direccion.NORTE, True)
        End If

        If x = 1 And pO = False Then
            pO = True
            paredes += Direccion.OESTE
            mundoDibujado(fila, columna).cambiaPared(Direccion.OESTE, True)
        End If

        If x = MAX_MUNDO And pE = False Then
            pE = True
            paredes += Direccion.ESTE
            mundoDibujado(fila, columna).cambiaPared(Direccion.ESTE, True)
        End If


        ' Each side is shared with a neighbour: north here is south of y + 1. The world neighbour
        ' is updated whenever it exists, the neighbouring cuadro only when it lies in view.
        If y < MAX_MUNDO Then
            mundoCompleto.actualizaPared(x, y + 1, Direccion.SUR, pN)

            If fila > 1 Then
                mundoDibujado(fila - 1, columna).cambiaPared(Direccion.SUR, pN)
            End If
        End If


        If y > 1 Then
            mundoCompleto.actualizaPared(x, y - 1, Direccion.NORTE, pS)

            If fila < repeticionFilas Then
                mundoDibujado(fila + 1, columna).cambiaPared(Direccion.NORTE, pS)
            End If
        End If


        If x < MAX_MUNDO Then
            mundoCompleto.actualizaPared(x + 1, y, Direccion.OESTE, pE)

            If columna < repeticionColumnas Then
                mundoDibujado(fila, columna + 1).cambiaPared(Direccion.OESTE, pE)
            End If
        End If


        If x > 1 Then
            mundoCompleto.actualizaPared(x - 1, y, Direccion.ESTE, pO)

            If columna > 1 Then
                mundoDibujado(fila, columna - 1).cambiaPared(Direccion.ESTE, pO)
            End If
        End If


        ' Stored last, after the long-wall and border steps may have added sides; Karel's marker
        ' is refreshed after the cells change.
        mundoCompleto.paredes(x, y) = paredes
        mundoCompleto.mundoModificado = True
        actualizaKarel()
    End Sub


    ''' <summary>
    ''' Parameters shadow the fields and carry the new size, since dimensionaMundo calls this before
    ''' storing it.
    ''' </summary>
    Private Sub dibujaBarras(ByVal repeticionFilas As Integer, ByVal repeticionColumnas As Integer)

        ' The horizontal bar spans the cells above the grid; the vertical one sits to its right.
        barHorizontal.Size = New Size(repeticionColumnas * TAMAÑO_CUADRO, barHorizontal.Height)
        barHorizontal.Location = New Point(TAMAÑO_CUADRO, barHorizontal.Location.Y)

        barVertical.Size = New Size(barVertical.Width, repeticionFilas * TAMAÑO_CUADRO)
        barVertical.Location = New Point(repeticionColumnas * TAMAÑO_CUADRO + TAMAÑO_CUADRO, barHorizontal.Height + barHorizontal.Location.Y)

        ' Highest reachable value is Maximum - LargeChange + 1, here MAX_MUNDO -
        ' repeticionColumnas, so the last column shown is MAX_MUNDO.
        barHorizontal.Maximum = MAX_MUNDO - repeticionColumnas + barHorizontal.LargeChange - 1
        ' Vertical values are negated: at Minimum, getMinimaFilaVisible gives MAX_MUNDO -
        ' repeticionFilas, so the top row shown is MAX_MUNDO.
        barVertical.Minimum = 0 - (MAX_MUNDO - repeticionFilas + barVertical.LargeChange - 1)

        ' A view that grew can leave a value past the new end; pull it back.
        If barHorizontal.Value > barHorizontal.Maximum - barHorizontal.LargeChange + 1 Then
            barHorizontal.Value = barHorizontal.Maximum - barHorizontal.LargeChange + 1
        End If

        If barVertical.Value > barVertical.Maximum - barVertical.LargeChange + 1 Then
            barVertical.Value = barVertical.Maximum - barVertical.LargeChange + 1
        End If
    End Sub


    ''' <summary>
    ''' Cells within rFilas by rColumnas show and the rest hide; only the band between the old size,
    ''' still in the fields, and the new one is visited, the first loop over the changed rows, the
    ''' second over the changed columns.
    ''' </summary>
    Private Sub dibujaMundo(ByVal rFilas As Integer, ByVal rColumnas As Integer)

        Dim filaMax, filaMin, columnaMax, columnaMin As Integer

        filaMax = IIf(rFilas > repeticionFilas, rFilas, repeticionFilas)
        columnaMax = IIf(rColumnas > repeticionColumnas, rColumnas, repeticionColumnas)

        filaMin = IIf(rFilas < repeticionFilas, rFilas, repeticionFilas)
        columnaMin = IIf(rColumnas < repeticionColumnas, rColumnas, repeticionColumnas)

        For i As Integer = filaMin To filaMax
            For j As Integer = 1 To columnaMin
                If i <= rFilas And j <= rColumnas Then
                    mundoDibujado(i, j).Visible = True
                Else
                    mundoDibujado(i, j).Visible = False
                End If
            Next
        Next

        For i As Integer = 1 To filaMax
            For j As Integer = columnaMin To columnaMax
                If i <= rFilas And j <= rColumnas Then
                    mundoDibujado(i, j).Visible = True
                Else
                    mundoDibujado(i, j).Visible = False
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Row labels fill from index TAMAÑO_FILAS down, so index repeticionFilas sits at the top
    ''' reading repeticionFilas + getMinimaFilaVisible, the world y of display row 1; beepers
    ''' carries the label number.
    ''' </summary>
    Private Sub dibujaNumeros()
        Dim y As Integer
        Dim x As Integer

        'Numeros Fila
        y = barHorizontal.Height + barHorizontal.Location.Y
        For i As Integer = visorMundo.TAMAÑO_FILAS To 1 Step -1
            If i <= repeticionFilas Then

                mundoDibujado(i, 0).Location = New Point(0, y)
                mundoDibujado(i, 0).beepers = i + getMinimaFilaVisible()
                mundoDibujado(i, 0).Visible = True

                y += TAMAÑO_CUADRO
            Else
                mundoDibujado(i, 0).Visible = False
            End If
        Next


        'Numeros Columna
        x = TAMAÑO_CUADRO
        ' Column labels sit in row 0 below the grid, each reading its world x.
        y = repeticionFilas * TAMAÑO_CUADRO + barHorizontal.Height + barHorizontal.Location.Y
        For j As Integer = 1 To TAMAÑO_COLUMNAS
            If j <= repeticionColumnas Then

                mundoDibujado(0, j).Location = New Point(x, y)
                mundoDibujado(0, j).beepers = j + barHorizontal.Value
                mundoDibujado(0, j).Visible = True

                x += TAMAÑO_CUADRO
            Else
                mundoDibujado(0, j).Visible = False
            End If
        Next

    End Sub


#Region "DIBUJAR PAREDES LARGAS"

    ''' <summary>
    ''' Fills the north side of row y for the cells strictly between xInicio and xFin, with south on
    ''' y + 1; the two ends were already set by their own clicks.
    ''' </summary>
    Private Sub dibujaParedLargaHorizontal(ByVal xInicio As Integer, ByVal y As Integer, ByVal xFin As Integer)
        ' y 0 and MAX_MUNDO are the world's outer edge, which actualizaParedes keeps closed;
        ' skipping MAX_MUNDO also keeps y + 1 in the world.
        If y = 0 Or y = MAX_MUNDO Then
            Exit Sub
        End If

        If xInicio > xFin Then
            Dim aux As Integer = xInicio
            xInicio = xFin
            xFin = aux
        End If

        ' Ends at the same or neighbouring cells leave no cell between them.
        If xInicio = xFin Or xInicio + 1 = xFin Then
            Exit Sub
        End If

        Dim filaDibujado As Integer = repeticionFilas + getMinimaFilaVisible() - y + 1
        Dim columnaDibujado As Integer = xInicio - barHorizontal.Value

        ' What to remove where the wall already exists: both sides when MODO_PARED_LARGA is False,
        ' so the span toggles; nothing when True, so existing walls stay and are still drawn.
        Dim opSurYAnterior As Integer = Direccion.NORTE
        Dim opSurYSiguiente As Integer = Direccion.SUR

        Dim poner As Boolean = False

        If MODO_PARED_LARGA Then
            opSurYAnterior = 0
            opSurYSiguiente = 0
            poner = True
        End If


        columnaDibujado = columnaDibujado + 1
        ' From 3 to 7 this visits x 4, 5 and 6, moving one display column per step.
        For x As Integer = xInicio + 1 To xFin - 1

            Dim cambiarMundo As Boolean = (mundoCompleto.paredes(x, y) And Direccion.NORTE) = 0
            Dim ponerPared As Boolean
            If cambiarMundo Then

                mundoCompleto.paredes(x, y) += Direccion.NORTE
                mundoCompleto.paredes(x, y + 1) += Direccion.SUR

                ponerPared = True
            Else

                mundoCompleto.paredes(x, y) -= opSurYAnterior
                mundoCompleto.paredes(x, y + 1) -= opSurYSiguiente
                ponerPared = poner

            End If

            ' Only columns in view are redrawn: filaDibujado is the cell under the wall,
            ' filaDibujado - 1 the one above it.
            If columnaDibujado > 0 And columnaDibujado <= repeticionColumnas Then
                If filaDibujado <= repeticionFilas Then
                    mundoDibujado(filaDibujado, columnaDibujado).cambiaPared(Direccion.NORTE, ponerPared)
                End If

                If filaDibujado > 1 Then
                    mundoDibujado(filaDibujado - 1, columnaDibujado).cambiaPared(Direccion.SUR, ponerPared)
                End If
            End If

            columnaDibujado += 1
        Next

    End Sub

    ''' <summary>
    ''' Fills the east side of column x for the cells strictly between yInicio and yFin, with west
    ''' on x + 1.
    ''' </summary>
    Private Sub dibujaParedLargaVertical(ByVal x As Integer, ByVal yInicio As Integer, ByVal yFin As Integer)
        ' x 0 and MAX_MUNDO are the world edge; skipping MAX_MUNDO keeps x + 1 in the world.
        If x = 0 Or x = MAX_MUNDO Then
            Exit Sub
        End If

        If yInicio > yFin Then
            Dim aux As Integer = yInicio
            yInicio = yFin
            yFin = aux
        End If

        If yInicio = yFin Or yInicio + 1 = yFin Then
            Exit Sub
        End If

        Dim filaDibujado As Integer = repeticionFilas + getMinimaFilaVisible() - yInicio + 1
        Dim columnaDibujado As Integer = x - barHorizontal.Value

        Dim opOesteYAnterior As Integer = Direccion.ESTE
        Dim opOesteYSiguiente As Integer = Direccion.OESTE

        Dim poner As Boolean = False

        If MODO_PARED_LARGA Then
            opOesteYAnterior = 0
            opOesteYSiguiente = 0
            poner = True
        End If


        ' World y grows upward while display rows grow downward, so yInicio + 1 is one display row
        ' up and each step moves up another.
        filaDibujado = filaDibujado - 1
        For y As Integer = yInicio + 1 To yFin - 1

            Dim cambiarMundo As Boolean = (mundoCompleto.paredes(x, y) And Direccion.ESTE) = 0
            Dim ponerPared As Boolean
            If cambiarMundo Then

                mundoCompleto.paredes(x, y) += Direccion.ESTE
                mundoCompleto.paredes(x + 1, y) += Direccion.OESTE

                ponerPared = True
            Else

                mundoCompleto.paredes(x, y) -= opOesteYAnterior
                mundoCompleto.paredes(x + 1, y) -= opOesteYSiguiente
                ponerPared = poner

            End If

            ' Only rows in view are redrawn; east shows on columnaDibujado and west on the next
            ' column when each is visible.
            If filaDibujado > 0 And filaDibujado <= repeticionFilas Then

                If columnaDibujado > 0 Then
                    mundoDibujado(filaDibujado, columnaDibujado).cambiaPared(Direccion.ESTE, ponerPared)
                End If

                If columnaDibujado < repeticionColumnas Then
                    mundoDibujado(filaDibujado, columnaDibujado + 1).cambiaPared(Direccion.OESTE, ponerPared)
                End If

            End If

            filaDibujado = filaDibujado - 1
        Next

    End Sub

#End Region


    ''' <summary>
    ''' World row just below the view; rows getMinimaFilaVisible + 1 to getMinimaFilaVisible +
    ''' repeticionFilas show. At the Load value, 1 - LargeChange, this is 0, and larger bar values
    ''' show lower rows.
    ''' </summary>
    Private Function getMinimaFilaVisible() As Integer
        Return (barVertical.Value + barVertical.LargeChange - 1) * -1
    End Function


    ''' <summary>
    ''' Builds every cuadro once: row 0 and column 0 become numeral labels, other cells get their
    ''' grid position for the events they raise. x steps only for grid cells and y only after grid
    ''' rows, so cell (i, j) sits j squares across and i - 1 squares below the bar; dibujaNumeros
    ''' repositions the labels.
    ''' </summary>
    Private Sub inicializaMundo()
        Dim x As Integer = TAMAÑO_CUADRO
        Dim y As Integer = barHorizontal.Height + barHorizontal.Location.Y

        For i As Integer = 0 To TAMAÑO_FILAS
            For j As Integer = 0 To TAMAÑO_COLUMNAS
                mundoDibujado(i, j) = New cuadro
                mundoDibujado(i, j).Visible = False
                mundoDibujado(i, j).Location = New Point(x, y)

                If i = 0 Then
                    mundoDibujado(i, j).setTipo(cuadro.TipoCuadro.NUMERAL)
                    mundoDibujado(i, j).beepers = j
                Else
                    If j = 0 Then

                        mundoDibujado(i, j).setTipo(cuadro.TipoCuadro.NUMERAL)
                        mundoDibujado(i, j).beepers = i

                    Else
                        mundoDibujado(i, j).beepers = 0
                        mundoDibujado(i, j).setPosicion(i, j)

                    End If
                End If

                Me.Controls.Add(mundoDibujado(i, j))

                If i > 0 And j > 0 Then
                    x += TAMAÑO_CUADRO
                End If
            Next

            If i > 0 Then
                x = TAMAÑO_CUADRO
                y += TAMAÑO_CUADRO
            End If
        Next
    End Sub


#Region "txtBeepers"


    ''' <summary>
    ''' Commits or cancels the beeper editor, then moves or hides it by key. The tag holds
    ''' "fila_columna" and is reset to "0_0" first, so any call before the editor reopens, from
    ''' Leave, scrolling or beepersCambiados, returns at once.
    ''' </summary>
    Private Sub aplicaCambiosTextBox(ByVal code As Keys)
        Dim tags() As String = txtBeepers.Tag.ToString().Split("_"c)
        Dim fila As Integer = tags(0)
        Dim columna As Integer = tags(1)
        txtBeepers.Tag = "0_0"

        If fila = 0 And columna = 0 Then
            Exit Sub
        End If

        Dim beepers As Integer = mundoDibujado(fila, columna).beepers

        ' "INF" is stored as Mundo.INFINITO, 65535.
        If txtBeepers.Text.ToUpper = "INF" Then
            txtBeepers.Text = Mundo.INFINITO.ToString
        End If

        ' Text that does not convert keeps the cell's current count.
        Try
            beepers = txtBeepers.Text
        Catch ex As Exception
        End Try
        ' Escape leaves the world as it was.
        If code <> Keys.Escape Then
            mundoDibujado(fila, columna).beepers = beepers
            beepersCambiados(fila, columna, mundoDibujado(fila, columna).beepers, Nothing)
        Else
            txtBeepers.Text = "0"
        End If


        Select Case code
            Case Keys.Enter, Keys.Escape
                txtBeepers.Visible = False
            ' Arrows reopen the editor on the neighbour; mueveTextBox scrolls when that neighbour
            ' is outside the view.
            Case Keys.Left
                mueveTextBox(fila, columna - 1)
            Case Keys.Right
                mueveTextBox(fila, columna + 1)
            Case Keys.Up
                mueveTextBox(fila - 1, columna)
            Case Keys.Down
                mueveTextBox(fila + 1, columna)
        End Select

        actualizaKarel()
    End Sub


    ''' <summary>
    ''' Places the editor over a visible cell; a target past an edge scrolls one step that way and
    ''' retries at the edge cell, and since mueveBarra clamps, at the world's edge the editor stays
    ''' on the edge cell.
    ''' </summary>
    Private Sub mueveTextBox(ByVal fila As Integer, ByVal columna As Integer)

        If columna <= 0 Then
            mueveBarra(-1, 0)
            mueveTextBox(fila, 1)
        ElseIf columna > repeticionColumnas Then
            mueveBarra(1, 0)
            mueveTextBox(fila, repeticionColumnas)
        ElseIf fila <= 0 Then
            mueveBarra(0, -1)
            mueveTextBox(1, columna)
        ElseIf fila > repeticionFilas Then
            mueveBarra(0, 1)
            mueveTextBox(repeticionFilas, columna)
        Else

            txtBeepers.Visible = True
            ' Cells start at x TAMAÑO_CUADRO, so column c starts c squares in; the box is centred
            ' in the cell.
            txtBeepers.Location = New Point(columna * TAMAÑO_CUADRO + ((TAMAÑO_CUADRO - txtBeepers.Width) / 2), _
                                            barHorizontal.Height + barHorizontal.Location.Y + (fila - 1) * TAMAÑO_CUADRO + ((TAMAÑO_CUADRO - txtBeepers.Height) / 2))

            txtBeepers.Text = mundoDibujado(fila, columna).beepers
            txtBeepers.SelectAll()
            ' Remembers the cell for aplicaCambiosTextBox.
            txtBeepers.Tag = fila & "_" & columna
            txtBeepers.Focus()
        End If

    End Sub


#End Region


    ''' <summary>
    ''' Scrolls by the given steps, clamped to Minimum and Maximum - LargeChange + 1, the range a
    ''' user can reach, then redraws since this path does not go through the Scroll handlers.
    ''' </summary>
    Private Sub mueveBarra(ByVal deltaHorizontal As Integer, ByVal deltaVertical As Integer)
        Dim h As Integer = barHorizontal.Value + deltaHorizontal
        Dim v As Integer = barVertical.Value + deltaVertical

        If h < barHorizontal.Minimum Then
            h = barHorizontal.Minimum
        ElseIf h > barHorizontal.Maximum - barHorizontal.LargeChange + 1 Then
            h = barHorizontal.Maximum - barHorizontal.LargeChange + 1
        End If

        If v < barVertical.Minimum Then
            v = barVertical.Minimum
        ElseIf v > barVertical.Maximum - barVertical.LargeChange + 1 Then
            v = barVertical.Maximum - barVertical.LargeChange + 1
        End If

        barVertical.Value = v
        barHorizontal.Value = h

        dibujaMundo()

    End Sub


#Region "Funciones publicas"


    ''' <summary>
    ''' Commits the editor only while it has focus.
    ''' </summary>
    Public Sub aplicaCambiosAMundo()

        If txtBeepers.Focused Then
            aplicaCambiosTextBox(Keys.Enter)
        End If

    End Sub

    ''' <summary>
    ''' Switching modes drops any pending first end.
    ''' </summary>
    Public Sub cambiarParedLarga()
        paredLarga = Not paredLarga
        ultimaX = -1
        ultimaY = -1
    End Sub


    ''' <summary>
    ''' Starts at 1 so the numeral labels in row 0 and column 0 keep their type.
    ''' </summary>
    Public Sub cambiaTipoCuadros(ByVal tipo As cuadro.TipoCuadro)
        ' Every cell, shown or not, so cells a larger window shows later have the same type.
        For i As Integer = 1 To TAMAÑO_FILAS
            For j As Integer = 1 To TAMAÑO_COLUMNAS
                mundoDibujado(i, j).setTipo(tipo)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Commits a pending edit into the current world before switching and drops any pending
    ''' long-wall end; it does not redraw, so dibujaMundo must follow.
    ''' </summary>
    Public Sub cargaMundo(ByRef mundoACargar As Mundo)
        aplicaCambiosAMundo()

        mundoCompleto = mundoACargar
        ultimaX = -1
    End Sub


    ''' <summary>
    ''' Fits as many squares as the control holds, less FILAS_QUITAR and COLUMNAS_QUITAR, capped at
    ''' the grid limits: a height of 15 squares gives 13 rows.
    ''' </summary>
    Public Sub dimensionaMundo()
        Dim filas As Integer = Math.Floor(Me.Size.Height / TAMAÑO_CUADRO) - FILAS_QUITAR
        Dim columnas As Integer = Math.Floor(Me.Size.Width / TAMAÑO_CUADRO) - COLUMNAS_QUITAR

        If filas > TAMAÑO_FILAS Then
            filas = TAMAÑO_FILAS
        End If
        If columnas > TAMAÑO_COLUMNAS Then
            columnas = TAMAÑO_COLUMNAS
        End If

        ' Bars and visibility take the new size while the fields still hold the old one, which the
        ' resize overload compares against; the fields are stored after.
        dibujaBarras(filas, columnas)
        dibujaMundo(filas, columnas)
        repeticionFilas = filas
        repeticionColumnas = columnas

        ' Content is copied only once a world is loaded.
        If mundoCompleto IsNot Nothing Then
            dibujaMundo()
        End If

    End Sub


    ''' <summary>
    ''' Copies the world slice into the cells: display row 1 is world y repeticionFilas +
    ''' getMinimaFilaVisible and each row goes one y lower; column 1 is world x barHorizontal.Value
    ''' + 1.
    ''' </summary>
    Public Sub dibujaMundo()
        dibujaNumeros()

        Dim x As Integer
        Dim y As Integer = repeticionFilas + getMinimaFilaVisible()

        For i As Integer = 1 To repeticionFilas
            x = barHorizontal.Value + 1

            For j As Integer = 1 To repeticionColumnas
                mundoDibujado(i, j).beepers = mundoCompleto.mundo(x, y)

                mundoDibujado(i, j).cambiaPared(Direccion.NORTE, (mundoCompleto.paredes(x, y) And Direccion.NORTE) > 0)
                mundoDibujado(i, j).cambiaPared(Direccion.SUR, (mundoCompleto.paredes(x, y) And Direccion.SUR) > 0)
                mundoDibujado(i, j).cambiaPared(Direccion.ESTE, (mundoCompleto.paredes(x, y) And Direccion.ESTE) > 0)
                mundoDibujado(i, j).cambiaPared(Direccion.OESTE, (mundoCompleto.paredes(x, y) And Direccion.OESTE) > 0)

                x += 1
            Next

            y -= 1
        Next

        actualizaKarel()
    End Sub

    Public Sub encuentraAKarel()
        If karelDib.Visible Then    'Si esta visible no hace nada.
            Exit Sub
        End If

        Dim columna As Integer
        ' Near the right edge the view goes to its rightmost position; otherwise Karel is half a
        ' view from the left, clamped at the left edge: KarelX 30 with 20 columns gives 20,
        ' showing x 21 to 40.
        If mundoCompleto.KarelX + repeticionColumnas / 2 >= visorMundo.MAX_MUNDO Then
            columna = barHorizontal.Maximum - barHorizontal.LargeChange + 1
        Else
            columna = mundoCompleto.KarelX - repeticionColumnas / 2
            If columna < barHorizontal.Minimum Then
                columna = barHorizontal.Minimum
            End If
        End If

        Dim fila As Integer
        ' Near the top scrolls to the top rows; otherwise, as for the columns, the row below the
        ' view is KarelY less half a view, turned into a bar value as getMinimaFilaVisible reads it
        ' and clamped to the bottom of the world.
        If mundoCompleto.KarelY + repeticionFilas / 2 > visorMundo.MAX_MUNDO Then
            fila = barVertical.Minimum
        Else
            ' KarelY 30 with 20 rows gives a value for which getMinimaFilaVisible is 20, showing y
            ' 21 to 40.
            fila = 0 - (mundoCompleto.KarelY - repeticionFilas / 2) - barVertical.LargeChange + 1

            If fila > barVertical.Maximum - barVertical.LargeChange Then
                fila = barVertical.Maximum - barVertical.LargeChange + 1
            End If
        End If

        ' Values are set directly, so the view is redrawn here, which also refreshes Karel's
        ' marker.
        barHorizontal.Value = columna
        barVertical.Value = fila

        dibujaMundo()
    End Sub


#End Region

End Class
