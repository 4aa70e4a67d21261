''' <summary>
''' Keeps a set of open Karel worlds, each shown as a tab, and loads the selected one into the
''' shared visorMundo viewer. The ArrayList mundosAbiertos and the tab pages are kept parallel, so
''' tab i belongs to world i, and every add or remove here touches both lists at the same index.
''' Selecting a tab loads that world into the viewer and the bag text box, and the shared Mundo
''' modification event marks the selected tab with a trailing asterisk. Saving resets the title, and
''' closing a world or the program first asks to save a modified world. inicializaReferencias must
''' run before any world is loaded.
''' </summary>
Public Class tabMundo
    ''' <summary>
    ''' Viewer that draws whichever world is selected; set only by inicializaReferencias, so every
    ''' method that reaches it needs that call first.
    ''' </summary>
    Dim visor As visorMundo
    Dim mniPared, mniLocalizar, mniSiguiente, mniAnterior As ToolStripMenuItem
    ''' <summary>
    ''' Open worlds, in the same order as the tab pages of tabMundosAbiertos; the tab index is used
    ''' directly as the index into this list.
    ''' </summary>
    Dim mundosAbiertos As New ArrayList
    ''' <summary>
    ''' Numbers untitled worlds; it only grows, so closing "&lt;Sin título 2&gt;" never lets a later
    ''' world reuse the number 2.
    ''' </summary>
    Dim contadorDeMundosNuevos As Integer = 0

    ''' <summary>
    ''' Stores the viewer and the menu items owned by the main form and wires the menu clicks to the
    ''' same handlers as the toolbar buttons.
    ''' </summary>
    Public Sub inicializaReferencias(ByRef visor As visorMundo, ByRef pared As ToolStripMenuItem, ByRef localizar As ToolStripMenuItem, ByRef anterior As ToolStripMenuItem, ByRef siguiente As ToolStripMenuItem)

        Me.visor = visor
        mniPared = pared
        mniLocalizar = localizar
        mniAnterior = anterior
        mniSiguiente = siguiente

        AddHandler mniSiguiente.Click, New EventHandler(AddressOf mniSiguiente_Click)
        AddHandler mniAnterior.Click, New EventHandler(AddressOf mniAnterior_Click)
        AddHandler mniLocalizar.Click, New EventHandler(AddressOf LocalizarAKarel_Click)
        AddHandler mniPared.Click, New EventHandler(AddressOf Pared_Click)


        ' Se suscribe al delegado del cambio en el mundo 
        AddHandler Mundo.seModificoMundo, AddressOf seModificoMundo

    End Sub

    Private Sub btnINFINITO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnINFINITO.Click
        ' "INFINITO" is written into the box and committed at once, the same path a typed value
        ' takes on Enter or leaving the box.
        txtMochila.Text = "INFINITO"
        txtMochila_Leave(Nothing, Nothing)
    End Sub

    Private Sub LocalizarAKarel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLocalizarAKarel.Click
        visor.encuentraAKarel()
    End Sub

    Private Sub mniAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Moves back with wrap-around: with 3 tabs, index 0 goes to 2.
        If tabMundosAbiertos.SelectedIndex = 0 Then
            tabMundosAbiertos.SelectedIndex = tabMundosAbiertos.TabCount - 1
        Else
            tabMundosAbiertos.SelectedIndex -= 1
        End If

    End Sub

    Private Sub mniSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Moves forward with wrap-around: with 3 tabs, index 2 gives 2 + 1 = 3 = TabCount, so it
        ' goes to 0.
        If tabMundosAbiertos.SelectedIndex + 1 = tabMundosAbiertos.TabCount Then
            tabMundosAbiertos.SelectedIndex = 0
        Else
            tabMundosAbiertos.SelectedIndex += 1
        End If

    End Sub

    Private Sub Pared_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPared.Click

        ' Shared by the toolbar button and the menu item; sender is read late-bound and both
        ' controls copy its Checked state so they stay in step before the viewer toggles.
        btnPared.Checked = sender.Checked
        mniPared.Checked = sender.Checked

        visor.cambiarParedLarga()

    End Sub

    Private Sub tabMundosAbiertos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMundosAbiertos.SelectedIndexChanged
        ' Relies on the parallel ordering; the world at the new tab index is handed to the viewer.
        cargaMundoEnVisor(mundosAbiertos(Me.tabMundosAbiertos.SelectedIndex))
    End Sub

    Private Sub txtMochila_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMochila.Leave

        ' The text is written into the selected world and then read back, so the box shows the
        ' value the world kept rather than what was typed.
        mundosAbiertos(tabMundosAbiertos.SelectedIndex).bagString = txtMochila.Text
        txtMochila.Text = mundosAbiertos(tabMundosAbiertos.SelectedIndex).bagString

    End Sub

    Private Sub txtMochila_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMochila.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtMochila_Leave(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the viewer receives the world before it is drawn, and locating Karel comes
    ''' last so it works on the world just loaded.
    ''' </summary>
    Private Sub cargaMundoEnVisor(ByVal mundo As Mundo)

        ' Actualiza los cambios en el mundo actual, si tiene foco 
        If txtMochila.Focused Then
            txtMochila_Leave(Nothing, Nothing)
        End If

        ' Carga el NUEVO mundo 

        ' al visor:

        visor.cargaMundo(mundo)

        ' a la barra de herramientas:

        txtMochila.Text = mundo.bagString

        ' Muestra el nuevo mundo:

        visor.dibujaMundo()

        ' Actualiza visibilidad de botón de localizar a Karel 

        visor.encuentraAKarel()

    End Sub

    Private Function cerrarMundo(ByVal aBorrar As Integer) As Boolean

        ' A refused close (Cancel, or a save that did not succeed) leaves both lists untouched.
        If Not validaCerrarMundo(aBorrar) Then Return False

        ' Closing the last world first adds an untitled one, so the tab control never becomes
        ' empty; with one world at 0, the new one goes to 1 and becomes 0 after the removal.
        If mundosAbiertos.Count = 1 Then nuevoMundo()

        mundosAbiertos.RemoveAt(aBorrar)

        tabMundosAbiertos.TabPages.RemoveAt(aBorrar)

        Return True

    End Function

    Private Sub guardarMundo(Optional ByVal pathMundo As String = "")

        Dim mundoAGuardar As Mundo = mundosAbiertos(tabMundosAbiertos.SelectedIndex)

        Try
            mundoAGuardar.guardarMundo(pathMundo)
            ' The title is reset to the world name, which drops the "*" added by seModificoMundo;
            ' on an exception the old title, asterisk included, stays.
            tabMundosAbiertos.SelectedTab.Text = mundoAGuardar.nombreDelMundo

        Catch ex As Exception

            MessageBox.Show("El mundo " & vbNewLine & vbNewLine & """" & _
                            mundoAGuardar.nombreDelMundo & """" & vbNewLine & vbNewLine & "no puede guardarse. Verifique que el nombre sea válido " & _
                            " y que no esté siendo usado por otro programa", "Error al guardar mundo", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Linear search; returns the index of the first world that matches f, or -1 when none does.
    ''' </summary>
    Private Function previamenteAbierto(ByVal f As String) As Integer

        Dim numMundo As Integer = 0

        For Each mundo As Mundo In mundosAbiertos
            If mundo.esEsteElMundo(f) Then
                Return numMundo
            Else
                numMundo += 1
            End If
        Next

        Return (-1)

    End Function

    Private Sub seModificoMundo()

        Dim titulo As String = tabMundosAbiertos.SelectedTab.Text

        ' The asterisk is added only once, however many changes arrive.
        If titulo.EndsWith("*") Then Return
        titulo += "*"
        tabMundosAbiertos.SelectedTab.Text = titulo

    End Sub

    Private Function validaCerrarMundo(ByVal elegido As Integer) As Boolean

        Dim preguntaCerrar As DialogResult
        Dim nombreMundo As String


        ' Unmodified worlds close without a question.
        If mundosAbiertos(elegido).mundoModificado Then

            ' The world asked about is shown, and Sí saves the selected world.
            tabMundosAbiertos.SelectedIndex = elegido

            nombreMundo = tabMundosAbiertos.TabPages(elegido).Text
            ' A modified tab title ends with the "*" from seModificoMundo, which is cut off before
            ' the name is shown.
            nombreMundo = nombreMundo.Substring(0, nombreMundo.Length - 1)

            preguntaCerrar = MessageBox.Show("¿Desea guardar cambios en el mundo " & _
                                              nombreMundo & " antes de cerrarlo?", "Guardar mundo", _
                                             MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)

            If preguntaCerrar = DialogResult.Cancel Then
                Return False

            ElseIf preguntaCerrar = DialogResult.Yes Then

                ' Saves the selected world, which is the chosen one after the selection above; a
                ' cancelled Save As dialog leaves it modified.
                decideSiGuardarOGuardarComoMundo()

                ' Aún así no pude guardar
                If mundosAbiertos(elegido).mundoModificado Then
                    Return False
                End If

            End If

        End If

        Return True
    End Function

    Public Sub abreMundos(ByVal mundos() As String)

        ' Actualiza los cambios en el mundo actual, si tiene foco 
        If txtMochila.Focused Then
            txtMochila_Leave(Nothing, Nothing)
        End If

        ' Aplica los cambios a las estructuras, en caso de haberlas cambiado sin usar 
        ' la barra de herramientas 

        visor.aplicaCambiosAMundo()

        ' Abre nuevos mundos y actualiza al último abierto en el visor 

        Dim ultimoAbierto As Mundo = Nothing
        ' Count of files actually added in this call; worlds already open and files that fail to
        ' load are not counted.
        Dim nuevos As Integer = 0
        ' Index of the tab to select when the loop ends: the last file named, whether newly added
        ' or already open.
        Dim anteriormente As Integer = 0

        For Each nombreDelMundo As String In mundos

            Dim mundoNuevo As New Mundo
            Dim previamente As Integer = previamenteAbierto(nombreDelMundo)

            ' A world that is already open is not loaded a second time; it is only selected.
            If Not previamente = (-1) Then

                ultimoAbierto = mundosAbiertos(previamente)
                anteriormente = previamente

            Else
                Try
                    mundoNuevo.abrirMundo(nombreDelMundo)
                Catch ex As Exception

                    MessageBox.Show("El archivo " & vbNewLine & vbNewLine & """" & _
                                    nombreDelMundo & """" & vbNewLine & vbNewLine & "no es un archivo de mundo de Karel válido o está siendo usado por otro programa", "Error en mundo", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' A file that cannot be opened is skipped, and the remaining files are still
                    ' processed.
                    Continue For

                End Try

                mundosAbiertos.Add(mundoNuevo)
                ultimoAbierto = mundoNuevo
                ' TabCount before the Add is the index the new tab receives.
                anteriormente = tabMundosAbiertos.TabCount
                tabMundosAbiertos.TabPages.Add(New TabPage(mundoNuevo.nombreDelMundo))
                nuevos += 1
            End If
        Next

        If Not ultimoAbierto Is Nothing Then

            tabMundosAbiertos.SelectedIndex = anteriormente

        End If

        ' Closes the starting placeholder: with "<Sin título 1>" unmodified and two files opened,
        ' Count is 3 and nuevos + 1 = 3, so tab 0 is removed.
        If nuevos + 1 = mundosAbiertos.Count AndAlso nuevos > 0 AndAlso Not mundosAbiertos(0).mundoModificado Then

            If tabMundosAbiertos.TabPages(0).Text.StartsWith("<") Then
                cerrarMundo(0)
            End If

        End If

    End Sub

    Public Sub abrirMundo()

        ' Several files may be chosen; all go through abreMundos.
        If Not ofdMundo.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Exit Sub

        abreMundos(ofdMundo.FileNames)
    End Sub

    Public Function cerrarMundoActual() As Boolean
        Return cerrarMundo(tabMundosAbiertos.SelectedIndex)
    End Function

    Public Sub decideSiGuardarOGuardarComoMundo()
        ' Llamado por el control principal antes de preguntar si cerrarMundo o no 
        ' Es decir, vacía el nombre del mundo si está sin título para preguntar 
        ' guardar cambios con la barra de título

        Dim mundoAGuardar As Mundo = mundosAbiertos(tabMundosAbiertos.SelectedIndex)

        ' An empty name means the world has never been saved, so a file name is asked for.
        If mundoAGuardar.nombreDelMundo.Length = 0 Then
            guardarMundoComo()
        Else
            guardarMundo("")
        End If

    End Sub

    Public Sub guardarMundoComo()

        ' Cancelling the dialog saves nothing and leaves the world modified.
        If Not sfdMundo.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Exit Sub

        guardarMundo(sfdMundo.FileName)

    End Sub

    Public Sub nuevoMundo()

        mundosAbiertos.Add(New Mundo)
        contadorDeMundosNuevos += 1
        ' Titles start with "<", which abreMundos uses to recognise an untitled placeholder.
        tabMundosAbiertos.TabPages.Add(New TabPage("<Sin título " & contadorDeMundosNuevos & ">"))
        tabMundosAbiertos.SelectedIndex = tabMundosAbiertos.TabCount - 1

        ' With a single world the explicit load makes sure the viewer receives it even if
        ' selecting it raised no index change.
        If mundosAbiertos.Count = 1 Then
            cargaMundoEnVisor(mundosAbiertos(0))
        End If

    End Sub

    Public Function sePuedeCerrar() As Boolean
        ' Llamado por el control principal antes de cerrar si 
        ' todos los mundos han sido cerrados o no 
        For elegido As Integer = 0 To tabMundosAbiertos.TabCount - 1
            ' Stops at the first Cancel or failed save; each modified world is selected in turn
            ' while being asked about.
            If Not validaCerrarMundo(elegido) Then Return False
        Next
        Return True
    End Function

End Class
