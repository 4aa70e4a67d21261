' Draws one square cell of Karel's world: a background image chosen from a four-bit wall mask,
' plus a green box and label showing the beeper count, resized as the count gains digits. In edit
' mode, a left click toggles the wall bit found for the click point. A right click opens a popup
' menu shared by all cells; its item handlers are attached only to the cell that opened it and are
' detached when an item is picked or the menu closes. Changes are reported through shared events
' carrying row, column, beepers and walls. KarelDibujable is a same-shaped overlay that copies the
' cell Karel stands on, draws his sprite over it and forwards clicks to that cell.
Partial Public Class cuadro

    'Constantes de la interfaz gráfica
    Private Const MAX_BEEPERS As Integer = 100
    Private Const MIN_BEEPERS As Integer = 0
    ''' <summary>
    ''' INFINITO comes from Mundo so cell and world agree on the value meaning unlimited; setBeepers
    ''' shows it as "INF" and exempts it from the edit-mode cap of MAX_BEEPERS, which is also the
    ''' count at which the box widens from two to three digits.
    ''' </summary>
    Private Const INFINITO As Integer = Mundo.INFINITO

    ''' <summary>
    ''' Cells are square, TAMAÑO pixels per side; cuadro_Load applies it, and the box and label
    ''' offsets below are laid out for it.
    ''' </summary>
    Public Const TAMAÑO = 30

    'Rectángulos donde se puede realizar la zona de texto que muestra beepers
    ' Each box is centred in the cell, and the label (TAMAÑO wide, placed inside the box) is
    ' centred in its box.
    Private Shared LOCATION_2 As New Point(6, 8)
    Private Shared LBL_2 As New Point(-6, 0)
    Private Shared SIZE_2 As New Size(18, 14)

    Private Shared LOCATION_3 As New Point(3, 8)
    Private Shared LBL_3 As New Point(-3, 0)
    Private Shared SIZE_3 As New Size(24, 14)
    ''' <summary>
    ''' Only two fonts exist: every count under 1000, and INF, uses FONT_3, even in the narrow
    ''' two-digit box; four or more digits switch to the smaller FONT_4 in the widest box.
    ''' </summary>
    Private Shared FONT_3 As New Font("Microsoft Sans Serif", 8.25!)

    Private Shared LOCATION_4 As New Point(1, 8)
    Private Shared LBL_4 As New Point(-1, 0)
    Private Shared SIZE_4 As New Size(28, 14)
    Private Shared FONT_4 As New Font("Microsoft Sans Serif", 6.75!)

    'Cantidad actual de beepers
    Private numBeepers As Integer = 0

    'Estructura de datos que representa las paredes en este cuadro
    Public paredes As Integer = 0

    'Posición actual en la interfaz gráfica
    Private fila As Integer
    ''' <summary>
    ''' Row and column are only used as event arguments; until setPosicion is called they default to
    ''' zero.
    ''' </summary>
    Private columna As Integer

    'Tipo de cuadro
    Protected tipo As TipoCuadro = TipoCuadro.EDICION
    ''' <summary>
    ''' EDICION enables click editing and the beeper cap, NUMERAL hides the cell image, and KAREL
    ''' makes the base click handler ignore clicks; EJECUCION gets no special handling here.
    ''' </summary>
    Public Enum TipoCuadro
        EDICION
        EJECUCION
        NUMERAL
        KAREL
    End Enum

    'Eventos de la interfaz gráfica
    Public Delegate Sub EventoKarelGenerico(ByVal fila As Integer, ByVal columna As Integer, ByVal beepers As Integer, ByVal paredes As Integer)
    Public Delegate Sub EventoPosicionKarel(ByVal fila As Integer, ByVal columna As Integer, ByVal direccion As Direccion)
    ''' <summary>
    ''' The events are Shared, so one handler receives them from every cell and tells cells apart by
    ''' the fila and columna arguments.
    ''' </summary>
    Public Shared Event karelMovido As EventoPosicionKarel
    Public Shared Event Nbeepers As EventoKarelGenerico
    Public Shared Event paredClickeada As EventoKarelGenerico
    Public Shared Event beepersCambiados As EventoKarelGenerico


    Public Sub setPosicion(ByVal fila As Integer, ByVal columna As Integer)
        Me.fila = fila
        Me.columna = columna
    End Sub
    ''' <summary>
    ''' Any type other than NUMERAL restores the image and green colour, so switching back and forth
    ''' is reversible.
    ''' </summary>
    Public Sub setTipo(ByVal tipo As TipoCuadro)
        Me.tipo = tipo
        If (tipo = TipoCuadro.NUMERAL) Then
            'El color de estos cuadros se dibuja en el contenedor
            imgCuadro.Visible = False
            imgGreen.BackColor = Color.Transparent
        Else
            imgCuadro.Visible = True
            imgGreen.BackColor = Color.LawnGreen
        End If
    End Sub
    ''' <summary>
    ''' Typed Object but stored as Integer; the setter converts with CInt, so a value CInt cannot
    ''' convert throws before anything changes.
    ''' </summary>
    Public Property beepers() As Object
        Get
            Return numBeepers
        End Get
        Set(ByVal beepers As Object)
            setBeepers(CInt(beepers))
        End Set
    End Property
    ''' <summary>
    ''' Clamps and lays out in one pass. For example, 250 in an EDICION cell becomes 100, takes the
    ''' three-digit box and shows "100"; 2500 in an EJECUCION cell is kept and gets the four-digit
    ''' box with FONT_4.
    ''' </summary>
    Private Sub setBeepers(ByVal beepers As Integer)
        'Determinamos la cantidad de beepers del cuadro
        If (beepers = numBeepers) Then Exit Sub

        If ((beepers > MAX_BEEPERS) And (tipo = TipoCuadro.EDICION) And (beepers <> INFINITO)) Then

            beepers = MAX_BEEPERS
        End If
        If (beepers < MIN_BEEPERS) Then beepers = MIN_BEEPERS

        ' Zero hides label and box, yet the layout and the text "0" are still applied, ready for
        ' when the count rises.
        If (beepers = MIN_BEEPERS) Then
            lblBeepers.Visible = False
            imgGreen.Visible = False
        Else
            lblBeepers.Visible = True
            imgGreen.Visible = True
        End If

        If (beepers < MAX_BEEPERS) Then
            imgGreen.Size = SIZE_2
            imgGreen.Location = LOCATION_2

            lblBeepers.Location = LBL_2
            lblBeepers.Font = FONT_3
        Else
            ' INFINITO takes the three-digit box whatever its numeric value, since it is drawn as
            ' three letters.
            If ((beepers < 1000) Or beepers = INFINITO) Then
                imgGreen.Size = SIZE_3
                imgGreen.Location = LOCATION_3

                lblBeepers.Location = LBL_3
                lblBeepers.Font = FONT_3
            Else
                imgGreen.Size = SIZE_4
                imgGreen.Location = LOCATION_4

                lblBeepers.Location = LBL_4
                lblBeepers.Font = FONT_4
            End If
        End If

        'Por último, dibujamos la cantidad en la pantalla
        If beepers = INFINITO Then
            lblBeepers.Text = "INF"
        Else
            lblBeepers.Text = CStr(beepers)
        End If

        ' Stored last, after the clamped value is drawn; this is the only write to numBeepers, so
        ' the getter and label agree.
        numBeepers = beepers
    End Sub
    ''' <summary>
    ''' Values 0 to 15 cover every wall combination; any other value leaves the current image in
    ''' place. paredes is a public field, so this must be called after each change to it.
    ''' </summary>
    Public Sub dibujaParedes()
        Select Case paredes
            Case 0
                imgCuadro.Image = My.Resources.cuadro
            Case 1
                imgCuadro.Image = My.Resources.cuadro1
            Case 2
                imgCuadro.Image = My.Resources.cuadro2
            Case 3
                imgCuadro.Image = My.Resources.cuadro3
            Case 4
                imgCuadro.Image = My.Resources.cuadro4
            Case 5
                imgCuadro.Image = My.Resources.cuadro5
            Case 6
                imgCuadro.Image = My.Resources.cuadro6
            Case 7
                imgCuadro.Image = My.Resources.cuadro7
            Case 8
                imgCuadro.Image = My.Resources.cuadro8
            Case 9
                imgCuadro.Image = My.Resources.cuadro9
            Case 10
                imgCuadro.Image = My.Resources.cuadro10
            Case 11
                imgCuadro.Image = My.Resources.cuadro11
            Case 12
                imgCuadro.Image = My.Resources.cuadro12
            Case 13
                imgCuadro.Image = My.Resources.cuadro13
            Case 14
                imgCuadro.Image = My.Resources.cuadro14
            Case 15
                imgCuadro.Image = My.Resources.cuadro15
        End Select

    End Sub
    ''' <summary>
    ''' A result of 0 means the click point is on no wall. Adding when the bit is clear and
    ''' subtracting when set acts like XOR: with paredes 5 and pared 4 the bit is set, so the mask
    ''' becomes 1.
    ''' </summary>
    Private Sub ponerParedes(ByVal x As Integer, ByVal y As Integer)
        Dim pared As Integer = PosicionParedes.paredes(x, y)

        If (pared = 0) Then Exit Sub

        If ((paredes And pared) = 0) Then
            paredes += pared
        Else
            paredes -= pared
        End If

        dibujaParedes()

        RaiseEvent paredClickeada(Me.fila, Me.columna, numBeepers, paredes)
    End Sub
    ''' <summary>
    ''' direccion's value is used as the wall bit. The early exit when the bit already matches keeps
    ''' += from adding a set bit twice and -= from subtracting a clear one. Unlike ponerParedes, it
    ''' raises no event.
    ''' </summary>
    Public Sub cambiaPared(ByVal direccion As Direccion, ByVal visible As Boolean)
        If (((paredes And direccion) = 0) And (Not visible)) _
        Or ((Not ((paredes And direccion) = 0)) And (visible)) Then Exit Sub

        If (visible) Then
            paredes += direccion
        Else
            paredes -= direccion
        End If

        dibujaParedes()
    End Sub


    'Eventos de usuario
    Private Sub cuadro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Parenting the label to imgGreen makes the LBL_* offsets relative to the box and hides
        ' the label along with it.
        lblBeepers.Parent = imgGreen
        Size = New Size(TAMAÑO, TAMAÑO)
    End Sub
    ''' <summary>
    ''' Public so KarelDibujable can pass clicks on Karel to the cell underneath; only EDICION cells
    ''' react.
    ''' </summary>
    Public Sub imgCuadro_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgCuadro.MouseClick

        If (e.Button = Windows.Forms.MouseButtons.Right) And (tipo = TipoCuadro.EDICION) Then
            ' The menu is shared by all cells, so this cell attaches its item handlers just before
            ' showing it and only it receives the choice.
            addHandlers()
            PopUpMenuCuadro.menuPopUp.Show(CType(sender, Control), e.Location)
        ElseIf (e.Button = Windows.Forms.MouseButtons.Left) And (tipo = TipoCuadro.EDICION) Then
            ponerParedes(e.X, e.Y)
        End If
    End Sub
    ''' <summary>
    ''' Only right clicks are passed on, so a left click on the digits does not toggle a wall.
    ''' </summary>
    Private Sub lblBeepers_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBeepers.Click
        If e.Button = Windows.Forms.MouseButtons.Right Then
            imgCuadro_MouseClick(sender, e)
        End If
    End Sub
    Private Sub mniBeepers_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The choice is the fourth character of the item name: mni0 to mni9 give a digit, mniINF
        ' gives "I" and mniN gives "N". For mni7, AscW("7") is 55, and 55 - 48 sets 7 beepers.
        Dim num As Char = CType(sender, System.Windows.Forms.ToolStripMenuItem).Name(3)
        If num = "I" Then
            beepers = cuadro.INFINITO
            RaiseEvent beepersCambiados(Me.fila, Me.columna, numBeepers, paredes)
        ElseIf num = "N" Then
            ' The N item changes nothing and only reports the cell's current beepers and walls.
            RaiseEvent Nbeepers(Me.fila, Me.columna, numBeepers, paredes)

        Else
            beepers = AscW(num) - 48
            RaiseEvent beepersCambiados(Me.fila, Me.columna, numBeepers, paredes)
        End If

        removeHandlers()
    End Sub
    Private Sub mniKarel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same scheme: mniNorte, mniSur, mniEste and mniOeste give N, S, E and O. mniN also yields
        ' N but is wired to mniBeepers_Click.
        Dim dir As Char = CType(sender, System.Windows.Forms.ToolStripMenuItem).Name(3)
        Select Case dir
            Case "N"
                RaiseEvent karelMovido(Me.fila, Me.columna, Direccion.NORTE)
            Case "S"
                RaiseEvent karelMovido(Me.fila, Me.columna, Direccion.SUR)
            Case "E"
                RaiseEvent karelMovido(Me.fila, Me.columna, Direccion.ESTE)
            Case "O"
                RaiseEvent karelMovido(Me.fila, Me.columna, Direccion.OESTE)
        End Select

        removeHandlers()
    End Sub
    Private Sub PopUpMenu_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)

        ' An item click is cleaned up by that item's handler, so only closes for other reasons
        ' detach here.
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            removeHandlers()
        End If
    End Sub
    ''' <summary>
    ''' Each line here has a matching RemoveHandler in removeHandlers; a new menu item needs both.
    ''' </summary>
    Private Sub addHandlers()
        AddHandler PopUpMenuCuadro.mni0.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni1.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni2.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni3.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni4.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni5.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni6.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni7.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni8.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mni9.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mniINF.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mniN.Click, AddressOf mniBeepers_Click
        AddHandler PopUpMenuCuadro.mniNorte.Click, AddressOf mniKarel_Click
        AddHandler PopUpMenuCuadro.mniSur.Click, AddressOf mniKarel_Click
        AddHandler PopUpMenuCuadro.mniEste.Click, AddressOf mniKarel_Click
        AddHandler PopUpMenuCuadro.mniOeste.Click, AddressOf mniKarel_Click
        AddHandler PopUpMenuCuadro.menuPopUp.Closed, AddressOf PopUpMenu_Closed
    End Sub
    Private Sub removeHandlers()
        RemoveHandler PopUpMenuCuadro.mni0.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni1.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni2.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni3.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni4.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni5.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni6.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni7.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni8.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mni9.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mniINF.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mniN.Click, AddressOf mniBeepers_Click
        RemoveHandler PopUpMenuCuadro.mniNorte.Click, AddressOf mniKarel_Click
        RemoveHandler PopUpMenuCuadro.mniSur.Click, AddressOf mniKarel_Click
        RemoveHandler PopUpMenuCuadro.mniEste.Click, AddressOf mniKarel_Click
        RemoveHandler PopUpMenuCuadro.mniOeste.Click, AddressOf mniKarel_Click
        RemoveHandler PopUpMenuCuadro.menuPopUp.Closed, AddressOf PopUpMenu_Closed
    End Sub
End Class

''' <summary>
''' Mirrors the beepers and walls of the cell Karel stands on and shows a direction sprite above
''' them.
''' </summary>
Public Class KarelDibujable
    Inherits cuadro

    'Imagenes en las cuales se ejecutará Karel
    Public Const TAMAÑO_KAREL As Integer = 20
    ''' <summary>
    ''' Public shared sprites can be swapped for every Karel at once; actualizaImagenKarel reapplies
    ''' the current one.
    ''' </summary>
    Public Shared IMAGEN_NORTE As Image = My.Resources.KNorteAzul
    Public Shared IMAGEN_SUR As Image = My.Resources.KSurAzul
    Public Shared IMAGEN_ESTE As Image = My.Resources.KEsteAzul
    Public Shared IMAGEN_OESTE As Image = My.Resources.KOesteAzul
    Public imagenKarel As New PictureBox()      'Instancia de Karel

    'Información de donde esta karel
    Private cuadroDebajo As cuadro                  'El cuadro en el que karel esta sobre
    Private direccionActual As Direccion            'Dirección de karel

    'Muestra a Karel en el cuadro donde se encuentra con la orientación dada
    Public Sub actualizar(ByVal cuadroDebajo As cuadro, ByVal xDelCuadro As Integer, ByVal yDelCuadro As Integer, _
ByVal direccion As Direccion)
        ' State is copied, not shared: later changes to the cell beneath show only after another
        ' call.
        Me.cuadroDebajo = cuadroDebajo
        Me.Location = cuadroDebajo.Location
        setPosicion(xDelCuadro, yDelCuadro)
        ' Once Load has set tipo to KAREL, this copy is not capped at MAX_BEEPERS.
        beepers = cuadroDebajo.beepers
        paredes = cuadroDebajo.paredes
        setKarel(direccion)
        dibujaParedes()
        Visible = True
    End Sub

    'Eventos de usuario
    Protected Overloads Sub imgKarel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles imgCuadro.MouseClick
        ' The cell beneath is passed as sender so the popup opens over it; the base handler on
        ' this control ignores the click because tipo is KAREL.
        cuadroDebajo.imgCuadro_MouseClick(cuadroDebajo, e)
    End Sub
    Private Sub KarelDibujable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tipo = cuadro.TipoCuadro.KAREL
        ponImagenKarel()
        ' Keeps the sprite and beeper box drawn over the wall image.
        imgCuadro.SendToBack()
        setKarel(Direccion.NORTE)
    End Sub
    Private Sub ponImagenKarel()

        ' A 20-pixel sprite at (5, 5) leaves 5 pixels on each side of the 30-pixel cell.
        imagenKarel.Location = New System.Drawing.Point(5, 5)
        imagenKarel.Size = New Size(TAMAÑO_KAREL, TAMAÑO_KAREL)
        imagenKarel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Controls.Add(imagenKarel)

        ' These controls cover the cell image, so their clicks go to the same forwarding handler.
        AddHandler imagenKarel.MouseClick, AddressOf imgKarel_MouseClick
        AddHandler imgGreen.MouseClick, AddressOf imgKarel_MouseClick
        AddHandler lblBeepers.MouseClick, AddressOf imgKarel_MouseClick
    End Sub

    'Establece la imágen y orientación a la orientación dada
    Public Sub setKarel(ByVal dir As Direccion)
        ' Any other value stores the direction but leaves the image unchanged.
        direccionActual = dir
        Select Case dir
            Case Direccion.NORTE
                imagenKarel.Image = IMAGEN_NORTE
            Case Direccion.ESTE
                imagenKarel.Image = IMAGEN_ESTE
            Case Direccion.SUR
                imagenKarel.Image = IMAGEN_SUR
            Case Direccion.OESTE
                imagenKarel.Image = IMAGEN_OESTE
        End Select
    End Sub
    ''' <summary>
    ''' Picks up any sprite reassigned in the shared IMAGEN_* fields.
    ''' </summary>
    Public Sub actualizaImagenKarel()
        setKarel(direccionActual)
    End Sub
End Class
