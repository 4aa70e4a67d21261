''' <summary>
''' Main window that places a world viewer under the world tab control and sends file opening from
''' the menus, toolbar, drag-and-drop and command line to ctrlTabMundo. Load wires references, loads
''' preferences, places the viewer, creates a new world, sets abierto, then opens any command-line
''' files. Resize reuses the shared offsets computed in inicializaVisorMundo to keep the viewer
''' filling the window. Closing is cancelled whenever ctrlTabMundo says its worlds cannot be closed.
''' </summary>
Public Class Principal

    Private Enum Tabs
        Mundo
        Programa
    End Enum

#Region "Variables propias"
    'Variable booleana que indica si está abierta o no la aplicación.
    Private abierto As Boolean = False

    ''' <summary>
    ''' The single viewer instance; ctrlTabMundo receives it in cargaReferencias, and
    ''' PreferenciasXML receives its karelDib.
    ''' </summary>
    Private visorMundoActual As New visorMundo()

    ''' <summary>
    ''' Set once by inicializaVisorMundo and read on every resize to size the viewer.
    ''' </summary>
    Private Shared POSICION_MUNDO As Size
    Private Shared MARGEN_MUNDO As Size

#End Region

#Region "Eventos de la ventana"

    ''' <summary>
    ''' Only file drops are handled; the dropped paths go through the same filtering as command-line
    ''' files.
    ''' </summary>
    Private Sub Principal_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim archivos() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            abreArchivos(archivos)
        End If
   End Sub

    Private Sub Principal_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Other data formats leave the effect unchanged, so the drop is not accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub Principal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not sePuedeCerrar() Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Principal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Carga las referencias de los menús, botones y botones de documento.
        cargaReferencias()
        'Cargamos las preferencias
        cargaPreferencias()
        'Inicializamos el visor del mundo
        inicializaVisorMundo()
        ' Se crea un mundo nuevo para empezar
        ctrlTabMundo.nuevoMundo()
        ' Abrimos la aplicación.
        abierto = True
        ' Runs last, so command-line files open after the initial new world exists.
        CommandLineArgs()
    End Sub

    Private Sub Principal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Resize events fired before Load finishes are ignored, because the offsets used below are
        ' not yet set.
        If Not abierto Then
            Exit Sub
        End If

        ' Below the minimum size the viewer keeps its previous size.
        If (Size.Width < MinimumSize.Width) Or _
        (Size.Height < MinimumSize.Height) Then
            Exit Sub
        End If

        ' The viewer takes the window's size less POSICION_MUNDO and MARGEN_MUNDO. For example,
        ' 1000x600 minus 10x60 minus 20x40 gives 970x500.
        visorMundoActual.Size = Me.Size - POSICION_MUNDO - MARGEN_MUNDO
        visorMundoActual.dimensionaMundo()

    End Sub

#End Region

    ''' <summary>
    ''' Keeps only .mdo and .kw paths, ignoring case, and opens them in one call. If 2 of 3 paths
    ''' match, both open and the partial-success message appears. An empty array returns with no
    ''' message.
    ''' </summary>
    Private Sub abreArchivos(ByVal archivos() As String)
        If archivos.Count = 0 Then Exit Sub

        Dim mundos As New ArrayList
        Dim cont As Integer = 0
        For Each archivo As String In archivos
            If archivo.EndsWith(".mdo", StringComparison.CurrentCultureIgnoreCase) Or _
            archivo.EndsWith(".kw", StringComparison.CurrentCultureIgnoreCase) Then
                mundos.Add(archivo)
                cont += 1
            End If
        Next

        If mundos.Count > 0 Then
            ctrlTabMundo.abreMundos(CType(mundos.ToArray(GetType(String)), String()))
        End If

        ' cont always equals mundos.Count, so the two messages cover "none opened" and "some
        ' skipped".
        If cont = 0 Then
            MessageBox.Show("Ninguno de los archivos son compatibles con este programa", "Error de archivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf cont < archivos.Count Then
            MessageBox.Show("No todos los archivos fueron abiertos, algunos no son compatibles con este programa", "Error de archivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#Region "Inicializar cuadros de dialogo"

    Private Sub cargaPreferencias()
        ' The shared references are set before an instance is created, so loading and applying
        ' preferences reach these menu items and the viewer's drawing object.
        PreferenciasXML.inicializaReferencias(mniAbrir, mniGuardar, mniGuardarComo, visorMundoActual.karelDib)
        Dim misPreferencias As New PreferenciasXML()
        misPreferencias.cargaPreferencias()
        misPreferencias.aplicarPreferencias()
    End Sub

    Private Sub cargaReferencias()
        ctrlTabMundo.inicializaReferencias(visorMundoActual, mniPared, mniLocalizar, mniMundoAnterior, mniMundoSiguiente)
    End Sub

#End Region

    Private Sub CommandLineArgs()
        ' My.Application.CommandLineArgs excludes the program path, so a plain start passes an
        ' empty array and shows no message.
        abreArchivos(My.Application.CommandLineArgs.ToArray())
    End Sub

    Private Sub inicializaVisorMundo()
        ' The viewer starts just below the world toolbar and fills the rest of the client area.
        POSICION_MUNDO = New Size(0, ctrlTabMundo.Top + ctrlTabMundo.barMundos.Bottom)
        ' The gap between the outer window size and the client area; subtracting it keeps the
        ' viewer inside the client area.
        MARGEN_MUNDO = Size - ClientSize
        ' Situar al mundo,  la esquina superior izquierda
        visorMundoActual.Location = POSICION_MUNDO
        visorMundoActual.Size = Me.Size - POSICION_MUNDO - MARGEN_MUNDO
        ' BringToFront keeps the viewer above controls added to the form earlier.
        Me.Controls.Add(visorMundoActual)
        visorMundoActual.BringToFront()
        visorMundoActual.dimensionaMundo()
    End Sub

    ''' <summary>
    ''' Used by FormClosing to decide whether closing goes ahead.
    ''' </summary>
    Public Function sePuedeCerrar() As Boolean
        Return ctrlTabMundo.sePuedeCerrar()
    End Function


#Region "Menú Ayuda"
    Private Sub mniAcercaDe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniAcercaDe.Click
        acercade.ShowDialog()
    End Sub

    Private Sub mniSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

#Region "Click's de eventos"
    ''' <summary>
    ''' Each handler serves both the menu item and its toolbar button.
    ''' </summary>
    Private Sub Abrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniAbrir.Click, btnAbrir.Click
        ctrlTabMundo.abrirMundo()
    End Sub
    Private Sub Cerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCerrar.Click, btnCerrar.Click
        ctrlTabMundo.cerrarMundoActual()
    End Sub
    Private Sub Guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniGuardar.Click, btnGuardar.Click
        ctrlTabMundo.decideSiGuardarOGuardarComoMundo()
    End Sub
    Private Sub GuardarComo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniGuardarComo.Click, btnGuardarComo.Click
        ctrlTabMundo.guardarMundoComo()
    End Sub
    Private Sub Nuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniNuevo.Click, btnNuevo.Click
        ctrlTabMundo.nuevoMundo()
    End Sub

#End Region

    Private Sub mniPreferenciasMundo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniPreferenciasMundo.Click
        Dim ventanaPreferencias As New Preferencias
        ' The preferences dialog opens modally with its world tab selected.
        ventanaPreferencias.eligeTab(Preferencias.TABS.Mundo)
        ventanaPreferencias.ShowDialog()
    End Sub

End Class
