' Reads, applies and writes the program's preferences: menu language, visible world size, wall
' mode and the four Karel images. cargaPreferencias fills the instance fields from an XML file,
' aplicarPreferencias pushes them into the shared menu items, the visorMundo settings and
' KarelDibujable, and guardaPreferencias writes the same fields back out in the shape the loader
' reads. inicializaReferencias must run before aplicarPreferencias, because the menu items and the
' Karel control it touches are shared fields that start as Nothing. The color helpers map
' ColorKarel values to the text stored in the file and back.
Imports System.Text
Imports System.Xml

Public Class PreferenciasXML

    'Por facilidad estas serán referenciadas por los ctrlMenu en el iniciarlizarControles
    Private Shared mniAbrir As ToolStripMenuItem
    Private Shared mniGuardar As ToolStripMenuItem
    Private Shared mniGuardarComo As ToolStripMenuItem

    'Tengo que hacer esta horrible manera de actualizar la img del control por el
    'diseño que se usa. Es muy poco probable que se edite pero por la flexibilidad del codigo se arriesga
    Private Shared ctrlKarel As KarelDibujable

    ''' <summary>
    ''' Pairs a Karel image with its color; base64 holds the custom image text and stays empty for
    ''' the built-in colors, which decides the element form written by guardaPreferencias.
    ''' </summary>
    Public Class ImagenKarel
        Public imagen As Image
        Public color As ColorKarel
        Public base64 As String
        Public Sub New()
            base64 = ""
        End Sub
        Public Sub New(ByVal imagenInicial As Image, ByVal colorInicial As ColorKarel)
            base64 = ""
            imagen = imagenInicial
            color = colorInicial
        End Sub
    End Class

    'estas listas sirven para almacenar los archivos predeterminados
    Public Shared imagenesNorte() As Image = {My.Resources.KNorteAzul, My.Resources.KNorteRojo, My.Resources.KNorteVerde, My.Resources.KNorteAmarillo, Nothing}
    Public Shared imagenesSur() As Image = {My.Resources.KSurAzul, My.Resources.KSurRojo, My.Resources.KSurVerde, My.Resources.KSurAmarillo, Nothing}
    Public Shared imagenesEste() As Image = {My.Resources.KEsteAzul, My.Resources.KEsteRojo, My.Resources.KEsteVerde, My.Resources.KEsteAmarillo, Nothing}
    Public Shared imagenesOeste() As Image = {My.Resources.KOesteAzul, My.Resources.KOesteRojo, My.Resources.KOesteVerde, My.Resources.KOesteAmarillo, Nothing}

    ''' <summary>
    ''' Both file overloads without an argument use this file beside the executable.
    ''' </summary>
    Private Shared NOMBRE_XML_DEFAULT As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\preferencias.xml"
    Private Const FILAS_MINIMAS As Integer = 10
    Private Const COLUMNAS_MINIMAS As Integer = 10
    ''' <summary>
    ''' Shared across instances, so only the first aplicarPreferencias call of the run sets the view
    ''' size.
    ''' </summary>
    Private Shared primeraVez As Boolean = True
    Public Shared dimensionesCambiadas As Boolean = False
    ''' <summary>
    ''' Copied into the shared dimensionesCambiadas by aplicarPreferencias, so other code can see
    ''' that the size changed without it having been applied.
    ''' </summary>
    Public dimensionesCambiadasTemp As Boolean = False

    Public español As Boolean = True
    Public filasVisibles As Integer = 20
    Public columnasVisibles As Integer = 40
    'Internamente alternar siempre es false
    Public siemprePonerParedes As Boolean = True
    Public karelNorte As New ImagenKarel(My.Resources.KNorteAzul, ColorKarel.AZUL), karelSur As New ImagenKarel(My.Resources.KSurAzul, ColorKarel.AZUL),
        karelEste As New ImagenKarel(My.Resources.KEsteAzul, ColorKarel.AZUL), karelOeste As New ImagenKarel(My.Resources.KOesteAzul, ColorKarel.AZUL)

    ''' <summary>
    ''' Throws a null reference error if inicializaReferencias has not supplied the menu items and
    ''' Karel control.
    ''' </summary>
    Public Sub aplicarPreferencias()
        'English and Spanish
        If español Then
            mniAbrir.ShortcutKeys = (Keys.Control Or Keys.A)
            mniGuardar.ShortcutKeys = (Keys.Control Or Keys.G)
            mniGuardarComo.ShortcutKeys = (Keys.Control Or Keys.Shift Or Keys.G)
        Else
            mniAbrir.ShortcutKeys = (Keys.Control Or Keys.O)
            mniGuardar.ShortcutKeys = (Keys.Control Or Keys.S)
            mniGuardarComo.ShortcutKeys = (Keys.Control Or Keys.Shift Or Keys.S)
        End If

        'Filas Visibles
        If primeraVez Then
            primeraVez = False 'no colocar al final!
            visorMundo.TAMAÑO_FILAS = filasVisibles
            visorMundo.TAMAÑO_COLUMNAS = columnasVisibles
        End If
        visorMundo.MODO_PARED_LARGA = siemprePonerParedes

        'imagenes
        KarelDibujable.IMAGEN_NORTE = karelNorte.imagen
        KarelDibujable.IMAGEN_SUR = karelSur.imagen
        KarelDibujable.IMAGEN_ESTE = karelEste.imagen
        KarelDibujable.IMAGEN_OESTE = karelOeste.imagen
        'la actualizada
        ctrlKarel.actualizaImagenKarel()

        dimensionesCambiadas = dimensionesCambiadasTemp
    End Sub

    Public Sub cargaPreferencias()
        cargaPreferencias(NOMBRE_XML_DEFAULT)
    End Sub

    ''' <summary>
    ''' Any exception stops the load at that point; fields read before the failure keep their new
    ''' values and the rest keep what they had.
    ''' </summary>
    Public Sub cargaPreferencias(ByVal archivo As String)
        Try
        Dim doc As New XmlDocument()
        ' With no resolver, the loader does not fetch external DTDs or entities that the file
        ' refers to.
        doc.XmlResolver = Nothing
        doc.Load(archivo)
        ' Only the first preferencias element is read; if there is none, the loop below fails on
        ' Nothing and the catch ends the load.
        Dim preferencias As XmlNode = doc.GetElementsByTagName("preferencias")(0)
        For Each ctrl As XmlNode In preferencias.ChildNodes
            Dim nombre As String = ctrl.Name
            Select Case nombre
                'gestión de menus
                Case "menus"
                    Dim config As XmlNode = ctrl.FirstChild
                    If config.Name = "idioma" Then
                        ' Only the first child of menus is read. Any value other than "ingles"
                        ' means Spanish, so a file brings its language either way.
                        español = (config.FirstChild.Value <> "ingles")
                    End If
                Case "mundo"
                    For Each child As XmlNode In ctrl.ChildNodes
                        Dim config = child.Name
                        Select Case config
                            Case "tamaño"
                                ' The attribute text is converted to Integer implicitly, so
                                ' non-numeric text throws and ends the load.
                                Dim filas As Integer = child.Attributes("filas").Value
                                Dim columnas As Integer = child.Attributes("columnas").Value
                                ' Clamped to the range from FILAS_MINIMAS up to Mundo.TAMAÑO; for
                                ' example, filas="5" becomes 10, and a value larger than
                                ' Mundo.TAMAÑO becomes Mundo.TAMAÑO.
                                If filas > Mundo.TAMAÑO Then filas = Mundo.TAMAÑO
                                If filas < FILAS_MINIMAS Then filas = FILAS_MINIMAS
                                If columnas > Mundo.TAMAÑO Then columnas = Mundo.TAMAÑO
                                If columnas < COLUMNAS_MINIMAS Then columnas = COLUMNAS_MINIMAS
                                filasVisibles = filas
                                columnasVisibles = columnas
                            Case "pared"
                                Dim value As String = child.Attributes("tipo").Value
                                ' Every tipo other than the exact text "alternar" gives the
                                ' always-place mode.
                                siemprePonerParedes = True
                                If value = "alternar" Then siemprePonerParedes = False
                            Case "karel"
                                ' This loop variable hides the shared ctrlKarel control, so inside
                                ' the loop the name means the XML node.
                                For Each ctrlKarel As XmlNode In child.ChildNodes
                                    Dim direccion As String = ctrlKarel.Name
                                    Select Case direccion
                                        Case "norte"
                                            ' Reads the first attribute by position, so an element
                                            ' with no attributes throws and ends the load, and one
                                            ' whose first attribute is not color is skipped.
                                            If ctrlKarel.Attributes(0).Name = "color" Then
                                                cargaKarelDeXML(karelNorte, ctrlKarel.Attributes("color").Value, ctrlKarel.InnerText.Trim(), imagenesNorte)
                                            End If
                                        Case "sur"
                                            If ctrlKarel.Attributes(0).Name = "color" Then
                                                cargaKarelDeXML(karelSur, ctrlKarel.Attributes("color").Value, ctrlKarel.InnerText.Trim(), imagenesSur)
                                            End If
                                        Case "este"
                                            If ctrlKarel.Attributes(0).Name = "color" Then
                                                cargaKarelDeXML(karelEste, ctrlKarel.Attributes("color").Value, ctrlKarel.InnerText.Trim(), imagenesEste)
                                            End If
                                        Case "oeste"
                                            If ctrlKarel.Attributes(0).Name = "color" Then
                                                cargaKarelDeXML(karelOeste, ctrlKarel.Attributes("color").Value, ctrlKarel.InnerText.Trim(), imagenesOeste)
                                            End If
                                    End Select
                                Next
                        End Select
                    Next
            End Select
        Next
        Catch ex As Exception
            'no carga la imagen con default. dejo el default de la instancia initial de los controles
        End Try
    End Sub

    ''' <summary>
    ''' For a named color, the image comes from the built-in array and the stored text is kept but
    ''' not decoded; for an unknown color name, the element text is decoded as a Base64 image.
    ''' </summary>
    Private Sub cargaKarelDeXML(ByRef karel As ImagenKarel, ByVal color As String, ByVal innerText As String, ByRef imagenes() As Image)
        karel.color = textoAColor(color)
        karel.base64 = innerText
        If ColorKarel.OTRO = karel.color Then
            karel.imagen = Base64.StringToImg(karel.base64)
        Else
            karel.imagen = imagenes(karel.color)
        End If
    End Sub

    Public Sub guardaPreferencias()
        guardaPreferencias(NOMBRE_XML_DEFAULT)
    End Sub

    Public Sub guardaPreferencias(ByVal archivo As String)
        Dim cadena As New Text.StringBuilder()
        ' Only the encoding is declared here; the bytes actually written depend on FileManager.
        cadena.Append("<?xml version=""1.0"" encoding=""windows-1252""?>" & vbNewLine & "<preferencias>" & vbNewLine)
        'menus
        cadena.Append("   <menus>" & vbNewLine & "      <idioma>")
        ' The loader treats everything except "ingles" as Spanish, so "español" reads back
        ' correctly.
        If español Then
            cadena.Append("español")
        Else
            cadena.Append("ingles")
        End If
        cadena.Append("</idioma>" & vbNewLine & "   </menus>" & vbNewLine)
        'mundo
        cadena.Append("   <mundo>" & vbNewLine)
        cadena.Append("      <tamaño filas=""" & filasVisibles & """ columnas=""" & columnasVisibles & """/>" & vbNewLine)
        ' IIf evaluates both texts and returns Object; the concatenation turns the result into
        ' text.
        cadena.Append("      <pared tipo=""" & IIf(siemprePonerParedes, "siempre", "alternar") & """/>" & vbNewLine)
        'karel
        cadena.Append("      <karel>" & vbNewLine)
        ' With an empty base64, an element such as <norte color="azul"/> is written; otherwise the
        ' text goes on its own line, and the loader trims it away again.
        cadena.Append("         <norte color=""" & colorATexto(karelNorte.color))
        If karelNorte.base64.Length = 0 Then
            cadena.Append("""/>" & vbNewLine)
        Else
            cadena.Append(""">" & vbNewLine)
            cadena.Append(karelNorte.base64 & vbNewLine)
            cadena.Append("         </norte>" & vbNewLine)
        End If

        cadena.Append("         <sur color=""" & colorATexto(karelSur.color))
        If karelSur.base64.Length = 0 Then
            cadena.Append("""/>" & vbNewLine)
        Else
            cadena.Append(""">" & vbNewLine)
            cadena.Append(karelSur.base64 & vbNewLine)
            cadena.Append("         </sur>" & vbNewLine)
        End If

        cadena.Append("         <este color=""" & colorATexto(karelEste.color))
        If karelEste.base64.Length = 0 Then
            cadena.Append("""/>" & vbNewLine)
        Else
            cadena.Append(""">" & vbNewLine)
            cadena.Append(karelEste.base64 & vbNewLine)
            cadena.Append("         </este>" & vbNewLine)
        End If

        cadena.Append("         <oeste color=""" & colorATexto(karelOeste.color))
        If karelOeste.base64.Length = 0 Then
            cadena.Append("""/>" & vbNewLine)
        Else
            cadena.Append(""">" & vbNewLine)
            cadena.Append(karelOeste.base64 & vbNewLine)
            cadena.Append("         </oeste>" & vbNewLine)
        End If

        cadena.Append("      </karel>" & vbNewLine)
        cadena.Append("   </mundo>" & vbNewLine)
        cadena.Append("</preferencias>")

        ' A failed write shows a message and returns without rethrowing, so callers cannot tell
        ' the save failed.
        Try
            Dim fm As New FileManager()
            fm.beginWrite(archivo)
            fm.writeString(cadena.ToString())
            fm.close()
        Catch ex As Exception
            MessageBox.Show("No se puede guardar el archivo de preferencias" & vbNewLine & vbNewLine & "Verifique que el archivo no está siendo usado por otro programa", "Error al guardar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Shared Sub inicializaReferencias(ByRef abrir As ToolStripMenuItem, ByRef guardar As ToolStripMenuItem, ByRef guardarComo As ToolStripMenuItem, ByRef karel As KarelDibujable)
        mniAbrir = abrir
        mniGuardar = guardar
        mniGuardarComo = guardarComo
        ctrlKarel = karel
    End Sub

    ''' <summary>
    ''' A value outside the listed cases gives "", which textoAColor reads back as OTRO.
    ''' </summary>
    Private Function colorATexto(ByVal color As ColorKarel) As String
        Select Case color
            Case ColorKarel.AZUL
                Return "azul"
            Case ColorKarel.ROJO
                Return "rojo"
            Case ColorKarel.VERDE
                Return "verde"
            Case ColorKarel.AMARILLO
                Return "amarillo"
            Case ColorKarel.OTRO
                Return "otro"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Matching is exact and case-sensitive, so "Azul" or any unknown name becomes OTRO, and the
    ''' loader then expects a Base64 image in the element text.
    ''' </summary>
    Private Function textoAColor(ByVal color As String) As ColorKarel
        Select Case color
            Case "azul"
                Return ColorKarel.AZUL
            Case "rojo"
                Return ColorKarel.ROJO
            Case "verde"
                Return ColorKarel.VERDE
            Case "amarillo"
                Return ColorKarel.AMARILLO
            Case Else
                Return ColorKarel.OTRO
        End Select
    End Function

End Class
