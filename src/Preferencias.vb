''' <summary>
''' Lets the user edit the program's preferences through a PreferenciasXML instance held in pref,
''' then save and apply them, export or import them, or reset them. Load reads the stored
''' preferences and aplicaPreferenciasAVentana copies them into the controls while cargando is True,
''' so the change handlers ignore those programmatic updates. After that, each handler writes its
''' edit straight into pref, and Aceptar saves and applies it while Cancelar closes without saving.
''' The four direction combos share cambiaImagen, which sets either a built-in image or a custom one
''' stored as base64, and the theme combo can drive all four at once.
''' </summary>
Public Class Preferencias
    ''' <summary>
    ''' Each value is used directly as the tabPrincipal index in eligeTab, so the order must match
    ''' the tab pages.
    ''' </summary>
    Enum TABS
        Menu = 0
        Mundo = 1
        Exportar = 2
    End Enum
    Dim pref As New PreferenciasXML
    ''' <summary>
    ''' Starts True so that change events raised before Load fills the controls do nothing.
    ''' </summary>
    Dim cargando As Boolean = True

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        'guardo los cambios
        pref.guardaPreferencias()
        ' Saves first, then applies, then closes; Cancelar skips both calls, so the edits held in
        ' pref are dropped with the form.
        pref.aplicarPreferencias()
        Close()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' The fresh instance throws away every edit, while the numeric controls still show the old
        ' values, so the comparison flags a restart only when the new rows or columns differ from
        ' what was displayed.
        pref = New PreferenciasXML
        If nudColumnas.Value <> pref.columnasVisibles Or nudFilas.Value <> pref.filasVisibles Then
            lblReiniciar.Visible = True
            'si el tamaño cambia vamos a necesitar reiniciar
            pref.dimensionesCambiadasTemp = True
        End If
        ' The refresh runs with cargando set, so the row and column handlers cannot flag the
        ' restart themselves; the flag set above is kept by the OR inside this method.
        aplicaPreferenciasAVentana()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        If sfdExportar.ShowDialog() = DialogResult.OK Then
            ' Writes the current pref, including unsaved edits, to the chosen file.
            pref.guardaPreferencias(sfdExportar.FileName)
        End If
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        If ofdImportar.ShowDialog = DialogResult.OK Then
            ' Loads into the same pref and refreshes the controls from it.
            pref.cargaPreferencias(ofdImportar.FileName)
            aplicaPreferenciasAVentana()
        End If
    End Sub

    Private Sub cboNorte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNorte.SelectedIndexChanged
        If cargando Then Exit Sub
        ' Nothing means the file dialog was cancelled, a non-empty string is an error message, and
        ' empty means success; both failure cases reset the combo to index 0, which re-enters this
        ' handler and loads the first built-in image.
        Dim resultado As String = cambiaImagen(pref.karelNorte, cboNorte, imgNorte, PreferenciasXML.imagenesNorte)
        If resultado Is Nothing Or resultado <> String.Empty Then
            If resultado IsNot Nothing Then MessageBox.Show(resultado, "Error al cargar la imagen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboNorte.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboSur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSur.SelectedIndexChanged
        If cargando Then Exit Sub
        ' Same result handling as the north combo, for the south image.
        Dim resultado As String = cambiaImagen(pref.karelSur, cboSur, imgSur, PreferenciasXML.imagenesSur)
        If resultado Is Nothing Or resultado <> String.Empty Then
            If resultado IsNot Nothing Then MessageBox.Show(resultado, "Error al cargar la imagen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboSur.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboEste_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEste.SelectedIndexChanged
        If cargando Then Exit Sub
        ' Same result handling as the north combo, for the east image.
        Dim resultado As String = cambiaImagen(pref.karelEste, cboEste, imgEste, PreferenciasXML.imagenesEste)
        If resultado Is Nothing Or resultado <> String.Empty Then
            If resultado IsNot Nothing Then MessageBox.Show(resultado, "Error al cargar la imagen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboEste.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboOeste_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOeste.SelectedIndexChanged
        If cargando Then Exit Sub
        ' Same result handling as the north combo, for the west image.
        Dim resultado As String = cambiaImagen(pref.karelOeste, cboOeste, imgOeste, PreferenciasXML.imagenesOeste)
        If resultado Is Nothing Or resultado <> String.Empty Then
            If resultado IsNot Nothing Then MessageBox.Show(resultado, "Error al cargar la imagen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboOeste.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboTema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTema.SelectedIndexChanged
        ' Index ColorKarel.OTRO (4) is "Personalizado". The first four theme items use the same
        ' order as the direction combos, so one index applies to all four.
        If cboTema.SelectedIndex <> ColorKarel.OTRO Then
            'si no es personalizado
            cboNorte.SelectedIndex = cboTema.SelectedIndex
            cboSur.SelectedIndex = cboTema.SelectedIndex
            cboEste.SelectedIndex = cboTema.SelectedIndex
            cboOeste.SelectedIndex = cboTema.SelectedIndex
            ' Each assignment above fires that combo's own handler, which updates pref when
            ' cargando is False; the per-direction panel is hidden for a preset theme.
            pnlIKarel.Visible = False
        Else
            ' Personalizado shows the panel so each direction can be chosen separately.
            pnlIKarel.Visible = True
        End If
    End Sub

    Private Sub nudColumnas_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudColumnas.ValueChanged
        If cargando Then Exit Sub
        lblReiniciar.Visible = True
        pref.columnasVisibles = CInt(nudColumnas.Value)
        'si el tamaño cambia vamos a necesitar reiniciar
        pref.dimensionesCambiadasTemp = True
    End Sub

    Private Sub nudFilas_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFilas.ValueChanged
        If cargando Then Exit Sub
        lblReiniciar.Visible = True
        pref.filasVisibles = CInt(nudFilas.Value)
        'si el tamaño cambia vamos a necesitar reiniciar
        pref.dimensionesCambiadasTemp = True
    End Sub

    Private Sub Preferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the stored preferences before filling the controls from them.
        pref.cargaPreferencias()
        aplicaPreferenciasAVentana()
    End Sub

    Private Sub rdbIdioma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbIngles.CheckedChanged, rdbEspañol.CheckedChanged
        If cargando Then Exit Sub
        ' Both radio buttons raise CheckedChanged on a switch; only the newly checked one writes,
        ' e.g. choosing rdbIngles ignores rdbEspañol's unchecked event and then sets español to
        ' False.
        If sender.Checked Then
            'si se seleccionó inglés, establecemos que el idioma no es español
            pref.español = (sender Is rdbEspañol)
        End If
    End Sub

    Private Sub rdbPared_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAlternar.CheckedChanged, rdbPoner.CheckedChanged
        If cargando Then Exit Sub
        ' Same pattern as the language pair: only the checked button writes, and rdbPoner means
        ' True.
        If sender.Checked Then
            'si se seleccionó alternar, establecemos que no se siempre poner paredes
            pref.siemprePonerParedes = (sender Is rdbPoner)
        End If
    End Sub

    Private Sub imgKarel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNorte.Click, imgSur.Click, imgEste.Click, imgOeste.Click
        ' Only a direction that holds a stored custom image has a resource to drop.
        If sender Is imgNorte And pref.karelNorte.base64 <> String.Empty Then borrarRecurso(pref.karelNorte, cboNorte)
        If sender Is imgSur And pref.karelSur.base64 <> String.Empty Then borrarRecurso(pref.karelSur, cboSur)
        If sender Is imgEste And pref.karelEste.base64 <> String.Empty Then borrarRecurso(pref.karelEste, cboEste)
        If sender Is imgOeste And pref.karelOeste.base64 <> String.Empty Then borrarRecurso(pref.karelOeste, cboOeste)
    End Sub

    Private Sub borrarRecurso(ByRef karel As PreferenciasXML.ImagenKarel, ByRef combo As ComboBox)
        Dim res As DialogResult = MessageBox.Show("¿Deseas borrar el recurso?", "Confirmación de borrado", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then
            karel.base64 = String.Empty
            ' Clearing base64 first means the combo handler fired by this change loads the
            ' built-in image 0 and cannot reuse the deleted data.
            combo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Changes pref's image for one direction through karel, which is passed ByRef so the writes
    ''' reach pref even if ImagenKarel is a value type.
    ''' </summary>
    Private Function cambiaImagen(ByRef karel As PreferenciasXML.ImagenKarel, ByRef combo As ComboBox, ByRef imagen As PictureBox, ByRef imagenes() As Image) As String
        Dim ImagenPersonalizada As Image = Nothing
        If combo.SelectedIndex <> ColorKarel.OTRO Then
            ' Built-in choices index the direction's image array, and the index is also stored as
            ' the color, e.g. index 2 takes imagenes(2) and ColorKarel 2.
            imagen.Image = imagenes(combo.SelectedIndex)
            karel.imagen = imagen.Image
            karel.color = CType(combo.SelectedIndex, ColorKarel)
            Return String.Empty
        Else
            ' The file dialog opens only when no custom data is stored; otherwise the stored
            ' base64 is decoded, so choosing Personalizado again reuses the earlier image.
            If String.Empty = karel.base64 Then
                'para cada dirección elegir si hay imagen
                If ofdImagen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        'si es imagen, cambiar imagen
                        ImagenPersonalizada = Image.FromFile(ofdImagen.FileName)
                    Catch ex As Exception
                        Return "El archivo que elegiste no es una imagen"
                    End Try
                    ' The test is strictly greater, so an image exactly TAMAÑO_KAREL on a side
                    ' passes; a larger one is disposed before the message is returned.
                    If ImagenPersonalizada.Width > KarelDibujable.TAMAÑO_KAREL Or ImagenPersonalizada.Height > KarelDibujable.TAMAÑO_KAREL Then
                        ImagenPersonalizada.Dispose()
                        Return "La imagen muy grande, los límites son 20x20 pixeles"
                    End If
                    'puse dimensiones razonables para las imágenes
                    karel.base64 = Base64.ImgToString(ofdImagen.FileName)
                Else 'si no se eligió imagen dejarlo en donde estaba
                    ' Nothing signals a cancelled dialog, so the caller shows no message.
                    Return Nothing
                End If
            Else
                ImagenPersonalizada = Base64.StringToImg(karel.base64)
            End If
        End If
        ' Shared tail for both custom paths: the picture, the image and the color all switch to
        ' the custom choice.
        karel.imagen = ImagenPersonalizada
        imagen.Image = ImagenPersonalizada
        karel.color = ColorKarel.OTRO
        Return String.Empty
    End Function

    Private Sub aplicaPreferenciasAVentana()
        ' Suppresses the change handlers while every control is set below.
        cargando = True
        If pref.español Then
            rdbEspañol.Checked = True
        Else
            rdbIngles.Checked = True
        End If

        nudFilas.Value = pref.filasVisibles
        nudColumnas.Value = pref.columnasVisibles
        If Me.pref.siemprePonerParedes Then
            rdbPoner.Checked = True
        Else
            rdbAlternar.Checked = True
        End If
        imgNorte.Image = pref.karelNorte.imagen
        ' The stored ColorKarel value doubles as the combo index.
        cboNorte.SelectedIndex = pref.karelNorte.color
        imgSur.Image = pref.karelSur.imagen
        cboSur.SelectedIndex = pref.karelSur.color
        imgEste.Image = pref.karelEste.imagen
        cboEste.SelectedIndex = pref.karelEste.color
        imgOeste.Image = pref.karelOeste.imagen
        cboOeste.SelectedIndex = pref.karelOeste.color
        ' Adds the shared flag to the restart marker, keeping a restart marked before this call,
        ' such as by btnBorrar.
        pref.dimensionesCambiadasTemp = pref.dimensionesCambiadasTemp Or PreferenciasXML.dimensionesCambiadas
        ' Cleared before the theme combo is set, so its handler runs and shows or hides the custom
        ' panel.
        cargando = False
        ' Equal directions select that theme, e.g. all four at 1 gives theme 1; north 0 with the
        ' others at 1 gives OTRO.
        If cboNorte.SelectedIndex = cboSur.SelectedIndex And cboNorte.SelectedIndex = cboEste.SelectedIndex And cboNorte.SelectedIndex = cboOeste.SelectedIndex Then
            cboTema.SelectedIndex = cboNorte.SelectedIndex
        Else
            cboTema.SelectedIndex = ColorKarel.OTRO
        End If
    End Sub

    Public Sub eligeTab(ByVal tab As TABS)
        ' The enum value is used as the tab index without any range check.
        Me.tabPrincipal.SelectedIndex = tab
    End Sub
End Class
