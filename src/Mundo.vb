Imports System.Text
Imports System.Xml

Public Class Mundo
    Public Shared Event seModificoMundo()
    ''' <summary>
    ''' This array is indexed by tipoError, so the order of the messages must match the enum
    ''' values 0 to 4.
    ''' </summary>
    Public errores As String() = {"Terminación normal.", "El programa se cicló.", _
                                  "Karel quiso pasar a través de una pared.", _
                                  "Karel quizo dejar un zumbador pero ya no tenia.", _
                                  "Karel quizo recoger un zumbador pero no había."}

    'Tipos de error
    Enum tipoError
        NO_ERROR = 0
        MAX_INSTRUCCIONES
        ATRAVESAR_PARED
        DEJAR_ZUM
        COGER_ZUM
    End Enum
    'Constantes necesarias para el entorno
    Public Const TAMAÑO As Integer = 100
    Public Const MAX_INST As Integer = 1000000
    ''' <summary>
    ''' INFINITO is the largest value a 16-bit file field can hold, so an unlimited bag or pile
    ''' is stored as 65535 and read back as unlimited.
    ''' </summary>
    Public Const INFINITO As Integer = 65535
    'Arregos para las paredes y ubicación de los zumbadores
    Public paredes(TAMAÑO + 1, TAMAÑO + 1) As Integer
    Public mundo(TAMAÑO + 1, TAMAÑO + 1) As Integer
    'Valores iniciales de Karel
    Public KarelX, KarelY, KarelD As Integer
    Public bag As Integer
    'Constadores para desplegar para el resultado de la ejecución
    Public nMov, nTurns, nPicks, nPuts, nTot As Integer
    'Bander que indica que el programa finalizó normalmente
    Public fin As Integer
    Private modificado As Boolean
    Private rutaCompleta As String
    Private nombreArchivo As String = ""

    'Devuelve la misma cadena de caracteres que se introdujo para el tamaño de la mochila
    Public Property bagString As String
        Get
            ' INFINITO is shown as the word, so the setter accepts what the getter returns.
            If bag = INFINITO Then
                Return "INFINITO"
            Else
                Return bag.ToString
            End If
        End Get
        Set(ByVal value As String)
            mundoModificado = True
            ' mundoModificado is set before parsing, so text that is not a number marks the
            ' world modified while bag keeps its old value. Empty text means 0, and "INFINITO"
            ' matches in any case.
            If value.Length = 0 Then bag = 0 : Exit Property
            If value.Equals("INFINITO", StringComparison.CurrentCultureIgnoreCase) Then bag = INFINITO : Exit Property
            Dim tam As Integer
            Try
                tam = CType(value, Integer)
                ' The value is clamped to 0..INFINITO, so 70000 becomes 65535 and reads back
                ' as "INFINITO".
                If tam < 0 Then tam = 0
                If tam > INFINITO Then tam = INFINITO
                bag = tam
            Catch ex As Exception

            End Try
        End Set
    End Property

    'Devuelve el nombre del mundo que esta cargado sin importar la extension
    Public ReadOnly Property nombreDelMundo() As String
        Get
            Return nombreArchivo
        End Get
    End Property
    Public Property mundoModificado() As Boolean
        Get
            Return modificado
        End Get
        Set(ByVal value As Boolean)
            modificado = value
            ' The event is raised only on True, so clearing the flag after a save raises
            ' nothing. Because the event is Shared, handlers hear it from every Mundo.
            If modificado Then RaiseEvent seModificoMundo()
        End Set
    End Property

    'Constructor por defecto
    Sub New()
        ' A new world starts at (1,1) facing north with an empty bag and only the outer walls.
        KarelX = 1
        KarelY = 1
        KarelD = Direccion.NORTE
        ponParedes()
        bag = 0
    End Sub
    'Aqui se abre cualquier tipod de archivo en un mundo.
    'Si la extencion es KarelWeb (*.kw) o Karel Java (*.in), el archivo se toma como XML y se abre con ese formato
    'Si es decualquier otro tipo, se abre como un archivo .mdo
    Public Sub abrirMundo(ByVal pathMundo As String)
        If pathMundo.EndsWith(".kw", StringComparison.CurrentCultureIgnoreCase) Or pathMundo.EndsWith(".in", StringComparison.CurrentCultureIgnoreCase) Then
            cargaMundoXML(pathMundo)
        Else : cargaMundo(pathMundo)
        End If
    End Sub
    'guardaMundo: Se guarda el mundo actual en un archivo
    Public Sub guardarMundo(Optional ByVal pathMundo As String = "")
        ' An empty path reuses the last path loaded or saved.
        If pathMundo.Length = 0 Then
            pathMundo = rutaCompleta
        End If
        'si la dirección del archivo tiene  extensión ".kw" o ".in" se toma el archivo como XML
        If pathMundo.EndsWith(".kw", StringComparison.CurrentCultureIgnoreCase) Or _
           pathMundo.EndsWith(".in", StringComparison.CurrentCultureIgnoreCase) Then
            ' ".kw" writes a karel element, while ".in" writes a programa element carrying the
            ' position instead.
            guardaMundoXML(pathMundo, pathMundo.EndsWith(".kw", StringComparison.CurrentCultureIgnoreCase))
        Else
            guardaMundo(pathMundo)
        End If
        ' The name and path are updated only after the write has returned.
        actualizaNombreArchivo(pathMundo)
        mundoModificado = False
    End Sub
    Public Function esEsteElMundo(ByVal f As String) As Boolean
        ' Before any load or save, rutaCompleta is Nothing and this returns False.
        Return f.Equals(rutaCompleta, StringComparison.CurrentCultureIgnoreCase)
    End Function

    'Aqui se carga un archivo .mdo
    Private Sub cargaMundo(ByVal pathMundo As String)
        'Inicialización de varibles para leer el archivo
        Dim x, y, a As Integer
        Dim fm As FileManager = New FileManager
        fm.beginRead(pathMundo)

        'lee 10 bytes que no se utilizan.
        For a = 1 To 10
            ' The first 16 bytes (text, two zero bytes and the world size) are skipped; the
            ' size is always taken as TAMAÑO.
            fm.nextByte()
        Next
        'Bytes de relleno y tamaño del mundo, tampoco se utilizan
        fm.nextByte()
        fm.nextByte()
        fm.nextByte()
        fm.nextByte()
        fm.nextByte()
        fm.nextByte()

        'Se lee el tamaño de la mochila
        bag = fm.nextByte()
        bag += fm.nextByte() * 256
        If bag > INFINITO Then bag = INFINITO

        'Se lee la posicion de Karel
        KarelX = fm.nextByte()
        KarelX += fm.nextByte() * 256
        ' X and Y are clamped into 1..TAMAÑO.
        If KarelX > TAMAÑO Then KarelX = TAMAÑO
        If KarelX = 0 Then KarelX = 1

        KarelY = fm.nextByte()
        KarelY += fm.nextByte() * 256
        If KarelY > TAMAÑO Then KarelY = TAMAÑO
        If KarelY = 0 Then KarelY = 1

        'Se lee la orientacion de Karel
        KarelD = fm.nextByte()
        KarelD += fm.nextByte() * 256
        ' Headings above 4 are taken mod 5, and 0 becomes north. Example: 7 gives 2 (east); 5
        ' gives 0, then 1.
        If KarelD > 4 Then KarelD = KarelD Mod 5
        If KarelD = 0 Then KarelD = Direccion.NORTE
        'Arreglo necesario en las orientaciones (*nota)
        If KarelD = 4 Then KarelD = Direccion.OESTE 'ESTO ES POR UN ORDEN ESPECIAL EN LAS DIRECCIONES DE KAREL.
        If KarelD = 3 Then KarelD = Direccion.SUR 'VER LA DOCUMENTACION (*NOTA1)

        'Lee cuantas paredes se enuentran en el mundo
        Dim numeroDeParedes As Integer
        numeroDeParedes = fm.nextByte()
        numeroDeParedes += fm.nextByte() * 256
        'Lee cuantas pilas de zumbadores se encuentran en el mundo
        Dim numeroDePilas As Integer
        numeroDePilas = fm.nextByte()
        numeroDePilas += fm.nextByte() * 256
        'Inutiles
        fm.nextByte()
        fm.nextByte()
        'Termina de leer el nEncabezado, inutil.

        Dim pareds, zums As Integer
        'Se leen las paredes
        For a = 1 To numeroDeParedes
            ' Each record is 6 bytes: X, Y and a value, each 16-bit little-endian.
            x = fm.nextByte()
            x += fm.nextByte() * 256
            y = fm.nextByte()
            y += fm.nextByte() * 256
            ' The value is read whatever X and Y hold, so a record outside the world is skipped
            ' whole and the records after it stay aligned.
            pareds = fm.nextByte()
            pareds += fm.nextByte() * 256
            If x > 0 And x <= TAMAÑO And y > 0 And y <= TAMAÑO Then
                ' Only the four wall bits are kept.
                pareds = pareds Mod 16
                ' Each wall is also set on the facing side of the neighbouring cell (north of
                ' y is south of y+1, east of x is west of x+1), so both cells agree. A
                ' neighbour outside 1..TAMAÑO is skipped.
                If pareds And Direccion.NORTE Then
                    paredes(x, y) = paredes(x, y) Or Direccion.NORTE
                    If y < TAMAÑO Then paredes(x, y + 1) = paredes(x, y + 1) Or Direccion.SUR
                End If
                If pareds And Direccion.SUR Then
                    paredes(x, y) = paredes(x, y) Or Direccion.SUR
                    If y > 1 Then paredes(x, y - 1) = paredes(x, y - 1) Or Direccion.NORTE
                End If
                If pareds And Direccion.ESTE Then
                    paredes(x, y) = paredes(x, y) Or Direccion.ESTE
                    If x < TAMAÑO Then paredes(x + 1, y) = paredes(x + 1, y) Or Direccion.OESTE
                End If
                If pareds And Direccion.OESTE Then
                    paredes(x, y) = paredes(x, y) Or Direccion.OESTE
                    If x > 1 Then paredes(x - 1, y) = paredes(x - 1, y) Or Direccion.ESTE
                End If
            End If
        Next

        'Se leen las pilas de zumbadores
        For a = 1 To numeroDePilas
            x = fm.nextByte()
            x += fm.nextByte() * 256
            y = fm.nextByte()
            y += fm.nextByte() * 256
            zums = fm.nextByte()
            zums += fm.nextByte() * 256
            If x > 0 And x <= TAMAÑO And y > 0 And y <= TAMAÑO Then
                mundo(x, y) = zums
                If mundo(x, y) > INFINITO Then mundo(x, y) = INFINITO
            End If
        Next

        ' The outer walls are restored whatever the wall records contained.
        ponParedes()

        fm.close()
        actualizaNombreArchivo(pathMundo)
    End Sub
    'Aqui es donde se guarda un archivo .mdo
    Private Sub guardaMundo(ByVal pathMundo As String)
        Dim x, y As Integer
        Dim fm As FileManager = New FileManager
        fm.beginWrite(pathMundo)
        ' The header is 30 bytes: 10 bytes of text, 2 zero bytes, the world size as two 16-bit
        ' values, then bag, X, Y, heading, wall count, pile count and 2 zero bytes. Every
        ' field is 16-bit little-endian, the layout cargaMundo reads.
        fm.writeByte(Asc("K"))
        fm.writeByte(Asc("A"))
        fm.writeByte(Asc("R"))
        fm.writeByte(Asc("E"))
        fm.writeByte(Asc("L"))
        fm.writeByte(32)
        fm.writeByte(Asc("O"))
        fm.writeByte(Asc("M"))
        fm.writeByte(Asc("I"))
        fm.writeByte(Asc("."))
        'Los escritores antiguos escriben estos bytes, los copiamos
        fm.writeByte(0)
        fm.writeByte(0)
        'Tamaño fijo del mundo
        fm.writeByte(TAMAÑO)
        fm.writeByte(0)
        fm.writeByte(TAMAÑO)
        fm.writeByte(0)
        'tamaño de la mochila
        fm.writeByte(bag Mod 256)
        fm.writeByte(Math.Floor(bag / 256))
        'Posicion y orientacion de karel
        fm.writeByte(KarelX)
        fm.writeByte(0)
        fm.writeByte(KarelY)
        fm.writeByte(0)
        'Arreglos que tenemos que hacer diferente para que sea compatible con el anterior (*nota)
        Dim orientacion As Integer = KarelD
        If orientacion = Direccion.SUR Then orientacion = 3
        If orientacion = Direccion.OESTE Then orientacion = 4
        'Guardamos la orientacion ya arreglada
        fm.writeByte(orientacion)
        fm.writeByte(0)
        'Numero de paredes
        Dim nparedes As Integer
        ' Border cells are never zero after ponParedes, so they are counted and written as
        ' records too. The count uses the same nonzero test as the loops below, which keeps
        ' the header count equal to the number of 6-byte records.
        nparedes = cuenta(paredes)
        fm.writeByte(nparedes Mod 256)
        fm.writeByte(Math.Floor(nparedes / 256))
        'Numero de pilas de zumbadores
        Dim nzums As Integer
        nzums = cuenta(mundo)
        fm.writeByte(nzums Mod 256)
        fm.writeByte(Math.Floor(nzums / 256))
        'Cabecera terminada
        fm.writeByte(0)
        fm.writeByte(0)
        'Paredes
        For x = 1 To TAMAÑO
            For y = 1 To TAMAÑO
                If paredes(x, y) <> 0 Then
                    fm.writeByte(x)
                    fm.writeByte(0)
                    fm.writeByte(y)
                    fm.writeByte(0)
                    ' Wall values never exceed 15, so the high byte is always zero.
                    fm.writeByte(paredes(x, y))
                    fm.writeByte(0)
                End If
            Next
        Next
        'Pilas
        For x = 1 To TAMAÑO
            For y = 1 To TAMAÑO
                If mundo(x, y) <> 0 Then
                    fm.writeByte(x)
                    fm.writeByte(0)
                    fm.writeByte(y)
                    fm.writeByte(0)
                    fm.writeByte(mundo(x, y) Mod 256)
                    fm.writeByte(Math.Floor(mundo(x, y) / 256))
                End If
            Next
        Next
        fm.close()
    End Sub
    'Aqui solo se guarda como trabaja el archivo
    Private Sub actualizaNombreArchivo(ByVal pathMundo As String)
        rutaCompleta = pathMundo
        ' Both "\" and "/" are taken as separators; a path without one is kept whole as the name.
        Dim temp As String() = pathMundo.Split("\"c, "/"c)
        Me.nombreArchivo = temp(temp.Length - 1)
    End Sub

#Region "Funciones_Especificas_Karel_KW"
    'Carga el XML. Es una funcion muy larga y dificil de entender. Abre cualquier XML de mundos de Karel.
    Private Sub cargaMundoXML(ByVal pathMundo As String)
        Dim doc As XmlDocument = New XmlDocument
        ' With no resolver, external DTDs and entities named in the file are not fetched.
        doc.XmlResolver = Nothing
        doc.Load(pathMundo)
        ' Only the first mundo element is read.
        Dim node As XmlNode = doc.GetElementsByTagName("mundo")(0)

        For Each e As XmlNode In node.ChildNodes
            Select Case e.Name
                'La etiqueta es un monton de zumbadores
                Case "monton"
                    Me.ponMontonBeepers(e.Attributes("x").Value, e.Attributes("y").Value, e.Attributes("zumbadores").Value)
                    'La etiqueta es una lista de monton de zumbadores 
                Case "listamontones"
                    Dim listamontones As String = e.FirstChild.Value
                    ' Entries are "x,y,count" separated by ";"; empty entries, such as one
                    ' after a trailing ";", are skipped.
                    Dim sep() As String = listamontones.Split(";")
                    Dim prima() As String
                    For Each s As String In sep
                        If s.Trim.Length = 0 Then Continue For
                        prima = s.Split(",")
                        ponMontonBeepers(prima(0), prima(1), prima(2))
                    Next
                    'Es una simple pared
                Case "pared"
                    Dim x1, y1, x2, y2 As Integer
                    x1 = e.Attributes("x1").Value
                    y1 = e.Attributes("y1").Value
                    ' A missing x2 or y2 repeats x1 or y1.
                    If e.Attributes("x2") Is Nothing Then
                        x2 = x1
                    Else
                        x2 = e.Attributes("x2").Value
                    End If
                    If e.Attributes("y2") Is Nothing Then
                        y2 = y1
                    Else
                        y2 = e.Attributes("y2").Value
                    End If
                    Me.ponParedesDePuntoAPunto(x1, y1, x2, y2)
                    'Es una pared poligonal
                Case "poligonal"
                    Dim listapareds As String = e.FirstChild.Value
                    Dim sep() As String = listapareds.Split(";")
                    Dim prima() As String
                    Dim x1, y1, x2, y2, termX, termY As Integer
                    Dim firstIteration As Boolean = True
                    For Each s As String In sep
                        If s.Trim.Length = 0 Then Continue For
                        prima = s.Split(",")
                        x2 = prima(0)
                        y2 = prima(1)
                        ' The first point only starts the path; each later point is joined to
                        ' the one before it. termX and termY keep the first point for closing.
                        If firstIteration Then
                            firstIteration = False
                            termX = x2
                            termY = y2
                        Else
                            Me.ponParedesDePuntoAPunto(x1, y1, x2, y2)
                        End If
                        x1 = x2
                        y1 = y2
                    Next
                    'Verifica las paredes abiertas para hacer una pared parcialmente abierta
                    Try
                        Dim abierta As String
                        abierta = e.Attributes("abierta").Value
                        If abierta.Equals("false", StringComparison.CurrentCultureIgnoreCase) Then
                            Me.ponParedesDePuntoAPunto(x1, y1, termX, termY)
                        End If
                    Catch ex As Exception

                    End Try
                    'Si es Karel obtiene la posicion, orientacion y bag de Karel
                Case "karel"
                    Me.KarelX = e.Attributes("x").Value
                    If Me.KarelX < 1 Then Me.KarelX = 1
                    If Me.KarelX > TAMAÑO Then Me.KarelX = TAMAÑO
                    Me.KarelY = e.Attributes("y").Value
                    If Me.KarelY > TAMAÑO Then Me.KarelY = TAMAÑO
                    If Me.KarelY < 1 Then Me.KarelY = 1
                    'Lee la orientacion de Karel
                    Select Case e.Attributes("orientacion").Value
                        Case "norte"
                            Me.KarelD = Direccion.NORTE
                        Case "sur"
                            Me.KarelD = Direccion.SUR
                        Case "este"
                            Me.KarelD = Direccion.ESTE
                        Case "oeste"
                            Me.KarelD = Direccion.OESTE
                        Case Else
                            Me.KarelD = Direccion.NORTE
                    End Select
                    'Lee el tamaño de la bag
                    Dim bagTemp As String = e.Attributes("mochila").Value
                    If bagTemp.ToUpper = "INFINITO" Then
                        Me.bag = INFINITO
                    Else
                        Me.bag = CType(bagTemp, Integer)
                    End If
            End Select
        Next

        'Lee el programa para obtener la informacion de Karel. 
        Dim prog As XmlNode = doc.GetElementsByTagName("programa")(0)
        If Not prog Is Nothing Then
            Me.KarelY = CType(prog.Attributes("yKarel").Value, Integer)
            Me.KarelX = CType(prog.Attributes("xKarel").Value, Integer)
            Dim bagTemp As String = prog.Attributes("mochilaKarel").Value
            If bagTemp.ToUpper = "INFINITO" Then
                Me.bag = INFINITO
            Else
                Me.bag = CType(bagTemp, Integer)
            End If
            'Lee la orientacion de Karel
            Select Case prog.Attributes("direccionKarel").Value.ToLower
                Case "norte"
                    Me.KarelD = Direccion.NORTE
                Case "sur"
                    Me.KarelD = Direccion.SUR
                Case "este"
                    Me.KarelD = Direccion.ESTE
                Case "oeste"
                    Me.KarelD = Direccion.OESTE
                Case Else
                    Me.KarelD = Direccion.NORTE
            End Select
        End If
        ' Walls are ORed into the arrays without clearing them, and this restores the outer
        ' walls whatever the file held.
        ponParedes()
        actualizaNombreArchivo(pathMundo)
    End Sub
    'Poner los motones de beepers
    Private Sub ponMontonBeepers(ByVal x As String, ByVal y As String, ByVal z As String)
        Dim xx, yy, zz As Integer
        xx = CType(x, Integer)
        yy = CType(y, Integer)
        zz = CType(z, Integer)
        ' Counts above INFINITO are capped at INFINITO, as in the binary files. The -1 test must
        ' come before the negative clamp, or an unlimited pile would load as 0.
        If zz > INFINITO Then zz = INFINITO
        If zz = -1 Then zz = INFINITO
        If zz < 0 Then zz = 0
        Me.mundo(xx, yy) = zz
    End Sub
    'Pone unas paredes verticales variando y
    Private Sub ponParedesVerticales(ByVal x As Integer, ByVal yI As Integer, ByVal yF As Integer)
        Dim i As Integer
        If x > TAMAÑO Or x < 0 Then Exit Sub
        If yI > yF Then
            i = yI
            yI = yF
            yF = i
        End If
        ' Coordinates are grid corners. A segment at x from yI to yF walls the east side of
        ' cells yI+1..yF in column x and the west side in column x+1. Example: x=2, y from 0
        ' to 3 sets bit 2 on (2,1)..(2,3) and bit 8 on (3,1)..(3,3).
        For i = yI + 1 To yF
            If i <= TAMAÑO And i > 0 Then
                Me.paredes(x, i) = Me.paredes(x, i) Or Direccion.ESTE
                If x + 1 <= TAMAÑO And x + 1 > 0 Then Me.paredes(x + 1, i) = Me.paredes(x + 1, i) Or Direccion.OESTE
            End If
        Next
    End Sub
    'Pone unas paredes horizontales variando x
    Private Sub ponParedesHorizontales(ByVal xI As Integer, ByVal xF As Integer, ByVal y As Integer)
        Dim i As Integer
        If y > TAMAÑO Or y < 0 Then Exit Sub
        If xI > xF Then
            i = xI
            xI = xF
            xF = i
        End If
        ' This is the same with x and y swapped. Example: x from 0 to 3 at y=2 sets north on
        ' cells 1..3 of row 2 and south on cells 1..3 of row 3.
        For i = xI + 1 To xF
            If i <= TAMAÑO And i > 0 Then
                Me.paredes(i, y) = Me.paredes(i, y) Or Direccion.NORTE
                If y + 1 <= TAMAÑO And y + 1 > 0 Then Me.paredes(i, y + 1) = Me.paredes(i, y + 1) Or Direccion.SUR
            End If
        Next
    End Sub
    'Dibuja los lados de un poligono en el mundo
    Private Sub ponParedesDePuntoAPunto(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        ' Endpoints that differ in both x and y give an L shape: a vertical run at x1 from y1
        ' to y2, then a horizontal run at y2 from x1 to x2, meeting at corner (x1,y2).
        If y1 <> y2 And x1 <> x2 Then
            ponParedesVerticales(x1, y1, y2)
            ponParedesHorizontales(x1, x2, y2)
        ElseIf y1 = y2 Then
            ponParedesHorizontales(x1, x2, y1)
        ElseIf x1 = x2 Then
            ponParedesVerticales(x1, y1, y2)
        End If
    End Sub
    'guarda un mundo en XML
    Private Sub guardaMundoXML(ByVal pathMundo As String, ByVal isKW As Boolean)
        Dim sBuilder As New StringBuilder()
        sBuilder.Append("<?xml version=""1.0"" encoding=""windows-1252""?>" & vbCrLf & _
            "<ejecucion><condiciones instruccionesMaximasAEjecutar=""10000000"" longitudStack=""65000"">" & _
                           "</condiciones><mundos>" & _
                           "<mundo ancho=""" & _
                           TAMAÑO & """ alto=""" & TAMAÑO & """>" & vbCrLf)
        Dim i, j As Integer
        For i = 1 To TAMAÑO
            For j = 1 To TAMAÑO
                ' Only the north (1) and east (2) bits are written, because the south and west
                ' bits are mirrored halves rebuilt on load. Every cell is visited, so walls in
                ' row and column TAMAÑO are kept too. Example: a north wall on cell (3,5) is
                ' written as x1=2 y1=5 x2=3.
                If (paredes(i, j) And Direccion.NORTE) Then sBuilder.Append("   <pared x1=""" & (i - 1) & """ y1=""" & j & """ x2=""" & i & """/>" & vbCrLf)
                ' An east wall on cell (i,j) is written as a vertical segment at x=i from j-1
                ' to j. ponParedesVerticales turns it back into bit 2 on (i,j) and bit 8 on
                ' (i+1,j).
                If (paredes(i, j) And Direccion.ESTE) Then sBuilder.Append("   <pared x1=""" & i & """ y1=""" & j & """ y2=""" & (j - 1) & """/>" & vbCrLf)
            Next
        Next
        For i = 1 To TAMAÑO
            For j = 1 To TAMAÑO
                If mundo(i, j) > 0 Then
                    sBuilder.Append("   <monton x=""" & i & """ y=""" & j & """ zumbadores=""")
                    ' -1 marks an unlimited pile; ponMontonBeepers maps it back to INFINITO.
                    If mundo(i, j) = INFINITO Then sBuilder.Append("-1") Else sBuilder.Append(mundo(i, j))
                    sBuilder.Append("""/>" & vbCrLf)
                End If
            Next
        Next
        If isKW Then
            sBuilder.Append("   <karel x=""" & KarelX & """ y=""" & KarelY & """ mochila=""" & bagString & """ orientacion=""")
            Select Case KarelD
                Case Direccion.NORTE
                    sBuilder.Append("norte")
                Case Direccion.ESTE
                    sBuilder.Append("este")
                Case Direccion.OESTE
                    sBuilder.Append("oeste")
                Case Direccion.SUR
                    sBuilder.Append("sur")
            End Select
            sBuilder.Append("""/>" & vbCrLf)
        End If
        sBuilder.Append("</mundo></mundos>")
        If Not isKW Then
            sBuilder.Append("<programas tipoEjecucion=""CONTINUA"" intruccionesCambioContexto=""1"" milisegundosParaPasoAutomatico=""0""><programa nombre=""p1"" ruta=""{$2$}"" mundoDeEjecucion=""mundo_0"" xKarel=""" & KarelX & """ yKarel=""" & KarelY & """ direccionKarel=""")
            Select Case KarelD
                Case Direccion.NORTE
                    sBuilder.Append("NORTE")
                Case Direccion.ESTE
                    sBuilder.Append("ESTE")
                Case Direccion.OESTE
                    sBuilder.Append("OESTE")
                Case Direccion.SUR
                    sBuilder.Append("SUR")
            End Select
            sBuilder.Append(""" mochilaKarel=""" & bagString & """><despliega tipo=""MUNDO""></despliega><despliega tipo=""POSICION""></despliega></programa></programas>")
        End If
        sBuilder.Append("</ejecucion>")
        Dim fm As FileManager = New FileManager
        fm.beginWrite(pathMundo)
        fm.writeString(sBuilder.ToString)
        fm.close()
    End Sub

#End Region
    'Actualiza que tiene pared y que no.
    Public Sub actualizaPared(ByVal x As Integer, ByVal y As Integer, ByVal pared As Direccion, ByVal esta As Boolean)
        ' Comparing first makes += and -= act as setting or clearing the bit; adding a bit
        ' already set would carry into another bit. Only cell (x,y) changes; the neighbour's
        ' matching bit is left as it is.
        Dim estabaPared As Boolean = ((paredes(x, y) And pared) > 0)
        If estabaPared = esta Then Exit Sub
        If esta Then
            paredes(x, y) += pared
        Else
            paredes(x, y) -= pared
        End If
        mundoModificado = True
    End Sub

    'Funcion que cuenta las paredes o las pilas
    Private Function cuenta(ByRef arreglo As Integer(,)) As Integer
        Dim a, i, j As Integer
        a = 0
        For i = 1 To TAMAÑO
            For j = 1 To TAMAÑO
                If arreglo(i, j) Then a += 1
            Next
        Next
        Return a
    End Function

    'Pone las paredes alrrededor del mundo
    Private Sub ponParedes()
        Dim i As Integer
        For i = 1 To TAMAÑO
            paredes(1, i) = paredes(1, i) Or Direccion.OESTE
            paredes(TAMAÑO, i) = paredes(TAMAÑO, i) Or Direccion.ESTE
            paredes(i, 1) = paredes(i, 1) Or Direccion.SUR
            paredes(i, TAMAÑO) = paredes(i, TAMAÑO) Or Direccion.NORTE
        Next
    End Sub

    'Primer paso para ejecutar un comando. nos devuelve con error al tratar de atravesar una pared
    'Realmente revisaFuncionBooleana solo realmente es necesario para el comando B_FB
    Public Function realizaComando(ByVal comand As Comandos) As tipoError
        Select Case comand
            Case Comandos.AVANZA
                ' A blocked front returns before anything moves or is counted.
                If revisaFuncionBooleana(Comandos.B_FB) Then Return tipoError.ATRAVESAR_PARED
                Select Case KarelD
                    Case Direccion.NORTE
                        KarelY += 1
                    Case Direccion.ESTE
                        KarelX += 1
                    Case Direccion.SUR
                        KarelY -= 1
                    Case Direccion.OESTE
                        KarelX -= 1
                End Select
                nMov += 1
            Case Comandos.GIRAIZQ
                ' Turning left halves the heading bit: west 8 gives south 4, then east 2, then
                ' north 1. North 1 gives 0.5, which the Integer assignment rounds to 0
                ' (banker's rounding), and 0 wraps to west 8.
                KarelD /= 2
                If KarelD = 0 Then KarelD = Direccion.OESTE
                nTurns += 1
            Case Comandos.DEJAZUM
                ' Errors return before any counter changes. An unlimited bag never decreases,
                ' and an unlimited pile never grows.
                If bag <= 0 Then Return tipoError.DEJAR_ZUM
                If bag <> INFINITO Then bag -= 1
                If mundo(KarelX, KarelY) <> INFINITO Then
                    mundo(KarelX, KarelY) += 1
                End If
                nPuts += 1
            Case Comandos.COGEZUM
                If mundo(KarelX, KarelY) <= 0 Then Return tipoError.COGER_ZUM
                If mundo(KarelX, KarelY) <> INFINITO Then
                    mundo(KarelX, KarelY) -= 1
                End If
                ' A finite bag of 65534 equals INFINITO after one pick and is treated as
                ' unlimited from then on.
                If bag <> INFINITO Then bag += 1
                nPicks += 1
            Case Comandos.APAGATE
                ' Exit returns without counting toward nTot.
                Return tipoError.NO_ERROR
        End Select
        nTot += 1
        ' Every command except exit is counted, so the run stops with MAX_INSTRUCCIONES on the
        ' 1,000,000th counted command.
        If nTot >= MAX_INST Then Return tipoError.MAX_INSTRUCCIONES
        Return tipoError.NO_ERROR
    End Function

    'Revisa las funciones boolenas.
    Public Function revisaFuncionBooleana(ByVal comand As Comandos) As Boolean
        Dim newDir As Integer = 0
        Select Case comand
            Case Comandos.B_DL
                ' Right of the heading is its bit doubled; 8*2 = 16 wraps to 1, so when facing
                ' west the north wall is tested.
                newDir = KarelD * 2
                If newDir > Direccion.OESTE Then newDir = Direccion.NORTE
                Return ((paredes(KarelX, KarelY) And newDir) = 0)
            Case Comandos.B_DB
                Return Not revisaFuncionBooleana(Comandos.B_DL)
            Case Comandos.B_FL
                ' Front is clear when the wall bit equal to the heading is unset. This single
                ' AND works only because headings use the same 1/2/4/8 values as wall bits.
                Return ((paredes(KarelX, KarelY) And KarelD) = 0)
            Case Comandos.B_FB
                Return Not revisaFuncionBooleana(Comandos.B_FL)
            Case Comandos.B_IL
                ' Left of the heading is its bit halved; 1/2 rounds to 0 and wraps to 8, so
                ' when facing north the west wall is tested.
                newDir = CType(KarelD / 2, Integer)
                If newDir < Direccion.NORTE Then newDir = Direccion.OESTE
                Return ((paredes(KarelX, KarelY) And newDir) = 0)
            Case Comandos.B_IB
                Return Not revisaFuncionBooleana(Comandos.B_IL)
            Case Comandos.B_JAZ
                Return mundo(KarelX, KarelY) > 0
            Case Comandos.B_NJAZ
                Return Not revisaFuncionBooleana(Comandos.B_JAZ)
            Case Comandos.B_AZELM
                Return bag > 0
            Case Comandos.B_NZELM
                Return Not revisaFuncionBooleana(Comandos.B_AZELM)
            Case Comandos.B_OAE
                Return (KarelD And Direccion.ESTE) > 0
            Case Comandos.B_NOAE
                Return Not revisaFuncionBooleana(Comandos.B_OAE)
            Case Comandos.B_OAN
                Return (KarelD And Direccion.NORTE) > 0
            Case Comandos.B_NOAN
                Return Not revisaFuncionBooleana(Comandos.B_OAN)
            Case Comandos.B_OAS
                Return (KarelD And Direccion.SUR) > 0
            Case Comandos.B_NOAS
                Return Not revisaFuncionBooleana(Comandos.B_OAS)
            Case Comandos.B_OAO
                Return (KarelD And Direccion.OESTE) > 0
            Case Comandos.B_NOAO
                Return Not revisaFuncionBooleana(Comandos.B_OAO)
        End Select
        ' Any other command reads as False.
        Return False
    End Function
End Class
