''' <summary>Mundo > Preferencias... and the preferencias.xml it keeps.</summary>
<Collection("Programa")>
Public Class PreferenciasTests

    Private Shared Function Atajo(ByVal nombre As String) As Keys
        ' The shortcuts show which language was applied: Ctrl+O and Ctrl+S in English, Ctrl+A and
        ' Ctrl+G in Spanish.
        Return CType(Menu(nombre), ToolStripMenuItem).ShortcutKeys
    End Function

    ''' <summary>Back to the defaults, with no preferencias.xml beside the program.</summary>
    Private Shared Sub SinPreferencias()
        ' Applying preferences updates the main window's robot, so the window must have started.
        Dim ventana As Principal = Programa
        IO.File.Delete(RutaPreferencias)
        ' A fresh PreferenciasXML holds the defaults. Applying it right after deleting the file
        ' brings the window and the missing file back in step for the next test.
        Call New PreferenciasXML().aplicarPreferencias()
    End Sub

    ''' <summary>
    ''' The one red pixel keeps the bitmap from being blank. The size can be set just inside or
    ''' outside the 20-pixel limit.
    ''' </summary>
    Private Shared Function Imagen(ByVal nombre As String, ByVal ancho As Integer, ByVal alto As Integer) As String
        Using b As New Bitmap(ancho, alto)
            b.SetPixel(1, 1, Color.Red)
            b.Save(Archivo(nombre), Imaging.ImageFormat.Png)
        End Using
        Return Archivo(nombre)
    End Function

    <Fact>
    Public Sub PreferenciasAbreEnMundoYAceptarGuardaYAplica()
        EnUI(Sub()
                 SinPreferencias()
                 Dim pestaña As String = Nothing
                 Dim reiniciar As Boolean
                 ' The queued answer runs inside the dialog that the menu opens. It records the
                 ' tab that was shown and whether lblReiniciar appeared once the rows changed,
                 ' then sets language, wall mode and theme before pressing Aceptar.
                 Respuestas(Sub(f)
                                pestaña = CType(Campo(f, "tabPrincipal"), TabControl).SelectedTab.Text
                                Campo(f, "rdbIngles").Checked = True
                                Campo(f, "nudFilas").Value = 15
                                reiniciar = Campo(f, "lblReiniciar").Visible
                                Campo(f, "rdbAlternar").Checked = True
                                Campo(f, "cboTema").SelectedIndex = 1
                                Campo(f, "btnAceptar").PerformClick()
                            End Sub)
                 ' The dialog is modal, so PerformClick returns only after the queued answer has
                 ' closed it, and the assertions below see the result.
                 Menu("mniPreferenciasMundo").PerformClick()
                 Assert.Equal("Mundo", pestaña)
                 Assert.True(reiniciar)
                 Assert.Equal({Keys.Control Or Keys.O, Keys.Control Or Keys.S, Keys.Control Or Keys.Shift Or Keys.S}, {Atajo("mniAbrir"), Atajo("mniGuardar"), Atajo("mniGuardarComo")})
                 ' Choosing rdbAlternar turns MODO_PARED_LARGA off. Theme index 1 makes the shared
                 ' images the red set, the same object and not a copy.
                 Assert.False(visorMundo.MODO_PARED_LARGA)
                 Assert.Same(PreferenciasXML.imagenesOeste(ColorKarel.ROJO), KarelDibujable.IMAGEN_OESTE)
                 ' The rows are used from the next start, which reads the saved file.
                 Assert.Equal(12, visorMundo.TAMAÑO_FILAS)
                 ' Reading the default file back shows what Aceptar saved, including the 15 rows
                 ' that the running window has not taken.
                 Dim guardadas As New PreferenciasXML()
                 guardadas.cargaPreferencias()
                 Assert.Equal({False, False}, {guardadas.español, guardadas.siemprePonerParedes})
                 Assert.Equal({15, ColorKarel.ROJO}, {guardadas.filasVisibles, guardadas.karelSur.color})
                 ' Cancelar drops what was changed.
                 Respuestas(Sub(f)
                                Campo(f, "rdbEspañol").Checked = True
                                Campo(f, "btnCancelar").PerformClick()
                            End Sub)
                 Menu("mniPreferenciasMundo").PerformClick()
                 ' After Cancelar the shortcuts are still English and the saved file still says
                 ' English.
                 Assert.Equal(Keys.Control Or Keys.O, Atajo("mniAbrir"))
                 guardadas.cargaPreferencias()
                 Assert.False(guardadas.español)
                 SinPreferencias()
                 ' Back on the defaults, the shortcuts return to the Spanish ones.
                 Assert.Equal({Keys.Control Or Keys.A, Keys.Control Or Keys.G, Keys.Control Or Keys.Shift Or Keys.G}, {Atajo("mniAbrir"), Atajo("mniGuardar"), Atajo("mniGuardarComo")})
             End Sub)
    End Sub

    <Fact>
    Public Sub UnaImagenPropiaDeHasta20PixelesSeGuardaEnBase64()
        EnUI(Sub()
                 SinPreferencias()
                 Dim pequeña As String = Imagen("k20.png", 20, 20)
                 Dim grande As String = Imagen("k21.png", 21, 20)
                 IO.File.WriteAllText(Archivo("texto.png"), "no soy una imagen")
                 Using v As New Preferencias()
                     v.eligeTab(Preferencias.TABS.Mundo)
                     v.Show()
                     Application.DoEvents()
                     ' Theme index 4 is the custom one and shows pnlIKarel.
                     Campo(v, "cboTema").SelectedIndex = 4
                     Assert.True(Campo(v, "pnlIKarel").Visible)
                     ' Answers are given out in the order that dialogs open. The 21-pixel image
                     ' fails and its message box gets OK. The text file fails and its message box
                     ' gets OK. The 20x20 image is accepted. Each SelectedIndex = 4 below opens a
                     ' file dialog.
                     Respuestas(Ayudantes.Elegir(grande), Responder(DialogResult.OK), Ayudantes.Elegir(Archivo("texto.png")), Responder(DialogResult.OK), Ayudantes.Elegir(pequeña))
                     Campo(v, "cboNorte").SelectedIndex = 4
                     Campo(v, "cboSur").SelectedIndex = 4
                     Campo(v, "cboEste").SelectedIndex = 4
                     Assert.Equal({"La imagen muy grande, los límites son 20x20 pixeles", "El archivo que elegiste no es una imagen"}, Mensajes)
                     ' Both rejected choices put their combo back to 0. Only the east one keeps
                     ' the custom image.
                     Assert.Equal({0, 0, 4}, {Campo(v, "cboNorte").SelectedIndex, Campo(v, "cboSur").SelectedIndex, Campo(v, "cboEste").SelectedIndex})
                     Assert.Equal(New Size(20, 20), CType(Campo(v, "imgEste"), PictureBox).Image.Size)
                     Campo(v, "btnAceptar").PerformClick()
                 End Using
                 ' The stored text is the base64 of the image file's own bytes. Applying it sets
                 ' the east image that Karel is drawn with.
                 Assert.Contains(Convert.ToBase64String(IO.File.ReadAllBytes(pequeña)), IO.File.ReadAllText(RutaPreferencias))
                 Assert.Equal(New Size(20, 20), KarelDibujable.IMAGEN_ESTE.Size)
                 ' Opened again, the dialog shows the custom image without asking for a file. A click
                 ' on a picture offers to drop a stored image only; after Sí, Personalizado asks again.
                 Dim otra As String = Imagen("k16.png", 16, 16)
                 Using v As New Preferencias()
                     v.Show()
                     Application.DoEvents()
                     Assert.Equal({4, 4}, {Campo(v, "cboTema").SelectedIndex, Campo(v, "cboEste").SelectedIndex})
                     Assert.Equal(New Size(20, 20), CType(Campo(v, "imgEste"), PictureBox).Image.Size)
                     ' The north picture has no stored image, so its click asks nothing. The first
                     ' east click gets No and keeps the image. The second gets Yes and drops it,
                     ' and choosing Personalizado again picks the 16-pixel file.
                     Respuestas(Responder(DialogResult.No), Responder(DialogResult.Yes), Ayudantes.Elegir(otra))
                     Llamar(Campo(v, "imgNorte"), "OnClick", EventArgs.Empty)
                     Llamar(Campo(v, "imgEste"), "OnClick", EventArgs.Empty)
                     Assert.Equal(4, Campo(v, "cboEste").SelectedIndex)
                     Llamar(Campo(v, "imgEste"), "OnClick", EventArgs.Empty)
                     Assert.Equal(0, Campo(v, "cboEste").SelectedIndex)
                     Campo(v, "cboEste").SelectedIndex = 4
                     Assert.Equal(New Size(16, 16), CType(Campo(v, "imgEste"), PictureBox).Image.Size)
                     Campo(v, "btnAceptar").PerformClick()
                 End Using
                 ' Mensajes is cleared only when EnUI starts, so its first two entries are the
                 ' error texts from above. Only the two delete questions follow them, which
                 ' confirms that the north click asked nothing.
                 Assert.Equal({"¿Deseas borrar el recurso?", "¿Deseas borrar el recurso?"}, Mensajes.Skip(2))
                 Assert.Contains(Convert.ToBase64String(IO.File.ReadAllBytes(otra)), IO.File.ReadAllText(RutaPreferencias))
                 SinPreferencias()
             End Sub)
    End Sub

    <Fact>
    Public Sub ExportarImportarYBorrarPreferencias()
        EnUI(Sub()
                 SinPreferencias()
                 Dim exportadas As String = Archivo("exportadas.xml"), españolas As String = Archivo("españolas.xml")
                 Using v As New Preferencias()
                     v.eligeTab(Preferencias.TABS.Exportar)
                     v.Show()
                     Application.DoEvents()
                     ' The form is changed but not accepted, so Exportar writes what the form
                     ' shows, in windows-1252, with rows still at the default 20.
                     Campo(v, "rdbIngles").Checked = True
                     Campo(v, "nudColumnas").Value = 30
                     Respuestas(Ayudantes.Elegir(exportadas))
                     Campo(v, "btnExportar").PerformClick()
                     Assert.Contains("<idioma>ingles</idioma>", IO.File.ReadAllText(exportadas, Text.Encoding.GetEncoding(1252)))
                     Assert.Contains("<tamaño filas=""20"" columnas=""30""/>", IO.File.ReadAllText(exportadas, Text.Encoding.GetEncoding(1252)))
                     ' Borrar resets only the form, to Spanish and 40 columns. Importing the
                     ' exported file brings back English and 30 columns.
                     Campo(v, "btnBorrar").PerformClick()
                     Assert.Equal({True, False}, {Campo(v, "rdbEspañol").Checked, Campo(v, "rdbIngles").Checked})
                     Assert.Equal(40D, Campo(v, "nudColumnas").Value)
                     Respuestas(Ayudantes.Elegir(exportadas))
                     Campo(v, "btnImportar").PerformClick()
                     Assert.True(Campo(v, "rdbIngles").Checked)
                     Assert.Equal(30D, Campo(v, "nudColumnas").Value)
                     ' A Spanish file brings Spanish back into an English form. The import dialog is
                     ' shown again, so the dialog watcher first gets a tick to see it closed.
                     Threading.Thread.Sleep(100)
                     Application.DoEvents()
                     IO.File.WriteAllText(españolas, "<preferencias><menus><idioma>español</idioma></menus></preferencias>")
                     Respuestas(Ayudantes.Elegir(españolas))
                     Campo(v, "btnImportar").PerformClick()
                     Assert.True(Campo(v, "rdbEspañol").Checked)
                     ' Nothing is written beside the program until Aceptar, since neither Borrar
                     ' nor Importar has created the file.
                     Assert.False(IO.File.Exists(RutaPreferencias))
                     Campo(v, "btnAceptar").PerformClick()
                 End Using
                 ' The shortcuts come from the Spanish that was accepted.
                 Assert.Equal(Keys.Control Or Keys.G, Atajo("mniGuardar"))
                 ' Borrar changed the columns, so a restart is still due.
                 Assert.True(PreferenciasXML.dimensionesCambiadas)
                 SinPreferencias()
             End Sub)
    End Sub

    <Fact>
    Public Sub ElArchivoSeLeeAcotadoYSeEscribeEnWindows1252()
        EnUI(Sub()
                 Dim ruta As String = Archivo("prefs.xml")
                 IO.File.WriteAllText(ruta, "<preferencias><menus><idioma>ingles</idioma></menus><mundo><tamaño filas=""150"" columnas=""3""/>" &
                     "<pared tipo=""otra""/><karel><norte color=""verde""/><sur color=""otro"">" & Base64Png() & "</sur></karel></mundo></preferencias>")
                 Dim p As New PreferenciasXML()
                 p.cargaPreferencias(ruta)
                 Assert.Equal({False, True}, {p.español, p.siemprePonerParedes})
                 Assert.Equal({100, 10}, {p.filasVisibles, p.columnasVisibles})
                 Assert.Same(PreferenciasXML.imagenesNorte(ColorKarel.VERDE), p.karelNorte.imagen)
                 Assert.Equal(ColorKarel.OTRO, p.karelSur.color)
                 Assert.Equal(New Size(3, 2), p.karelSur.imagen.Size)
                 ' Written back and read again, every value survives, ñ included.
                 p.siemprePonerParedes = False
                 p.guardaPreferencias(Archivo("prefs2.xml"))
                 ' 0xF1 is ñ in windows-1252, as in tamaño. Finding it as one byte shows the file
                 ' was not written as UTF-8, which would need two bytes.
                 Assert.Contains(CByte(&HF1), IO.File.ReadAllBytes(Archivo("prefs2.xml")))
                 Dim q As New PreferenciasXML()
                 q.cargaPreferencias(Archivo("prefs2.xml"))
                 Assert.Equal({p.español, p.siemprePonerParedes}, {q.español, q.siemprePonerParedes})
                 Assert.Equal({p.filasVisibles, p.columnasVisibles}, {q.filasVisibles, q.columnasVisibles})
                 Assert.Equal({p.karelNorte.color, p.karelSur.color, p.karelEste.color}, {q.karelNorte.color, q.karelSur.color, q.karelEste.color})
                 ' The embedded image's base64 text is carried through a save and a load
                 ' unchanged.
                 Assert.Equal(p.karelSur.base64, q.karelSur.base64)
                 ' A value that is not a number ends the load; what came before it stays.
                 IO.File.WriteAllText(ruta, "<preferencias><menus><idioma>ingles</idioma></menus><mundo><tamaño filas=""x"" columnas=""30""/><pared tipo=""alternar""/></mundo></preferencias>")
                 Dim r As New PreferenciasXML()
                 r.cargaPreferencias(ruta)
                 ' Loading a path that does not exist afterwards leaves the values as they were.
                 r.cargaPreferencias(Archivo("no-existe.xml"))
                 Assert.Equal({False, True}, {r.español, r.siemprePonerParedes})
                 ' The values 20 and 40 are the same defaults that Borrar puts in the form.
                 Assert.Equal({20, 40}, {r.filasVisibles, r.columnasVisibles})
             End Sub)
    End Sub

    ''' <summary>
    ''' Builds a blank 3x2 PNG in memory and returns it as base64 text, ready to embed in a
    ''' preferences file as a custom image.
    ''' </summary>
    Private Shared Function Base64Png() As String
        Using b As New Bitmap(3, 2), flujo As New IO.MemoryStream()
            b.Save(flujo, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(flujo.ToArray())
        End Using
    End Function
End Class
