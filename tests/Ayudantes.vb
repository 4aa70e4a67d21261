<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test class is in this collection, so the main window is disposed on its own thread when
''' the run ends, not by the finalizer.
''' </summary>
<CollectionDefinition("Programa")>
Public Class ColeccionPrograma
    Implements ICollectionFixture(Of CierrePrograma)
End Class

Public Class CierrePrograma
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        EnUI(Sub() Programa.Dispose())
    End Sub
End Class

''' <summary>
''' Runs every test body on one UI thread, answers the program's modal dialogs there, reaches the
''' program's private parts and keeps one main window for the whole run: cuadro and Mundo raise
''' Shared events, so a second window would react to the first one's clicks.
''' </summary>
Public Module Ayudantes
    Private Const TODOS As Reflection.BindingFlags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
    Private ReadOnly trabajos As New Concurrent.BlockingCollection(Of Action)
    Private hiloUI As Threading.Thread
    Private vigilante As Timer
    Private ReadOnly pendientes As New Queue(Of Action(Of Form))
    Private ReadOnly atendidos As New HashSet(Of Form)
    Private principalCompartido As Principal

    ''' <summary>Texts of the message boxes shown, in order.</summary>
    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>Tab titles right after the shared window started.</summary>
    Public PestañasAlInicio As String()
    Public ReadOnly Carpeta As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pelrolix-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub EnUI(ByVal prueba As Action)
        SyncLock trabajos
            If hiloUI Is Nothing Then
                hiloUI = New Threading.Thread(AddressOf BucleUI) With {.IsBackground = True}
                hiloUI.SetApartmentState(Threading.ApartmentState.STA)
                hiloUI.Start()
            End If
        End SyncLock
        Dim fallo As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using listo As New Threading.ManualResetEventSlim()
            trabajos.Add(Sub()
                             Try
                                 Mensajes.Clear()
                                 prueba()
                             Catch ex As Exception
                                 fallo = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                             Finally
                                 pendientes.Clear()
                                 listo.Set()
                             End Try
                         End Sub)
            listo.Wait()
        End Using
        If fallo IsNot Nothing Then fallo.Throw()
    End Sub

    Private Sub BucleUI()
        vigilante = New Timer With {.Interval = 30}
        AddHandler vigilante.Tick, AddressOf Vigila
        vigilante.Start()
        For Each trabajo As Action In trabajos.GetConsumingEnumerable()
            trabajo()
        Next
    End Sub

    ''' <summary>Each modal form gets the next queued answer, or Cancel when none is left.</summary>
    Private Sub Vigila(ByVal sender As Object, ByVal e As EventArgs)
        atendidos.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso f.Modal AndAlso atendidos.Add(f) Then
                Dim texto As Object = Campo(f, "msgbox_text", False)
                If texto IsNot Nothing Then Mensajes.Add(texto)
                Dim responde As Action(Of Form) = If(pendientes.Count > 0, pendientes.Dequeue(), Responder(DialogResult.Cancel))
                f.BeginInvoke(Sub() responde(f))
            End If
        Next
    End Sub

    Public Sub Respuestas(ByVal ParamArray acciones() As Action(Of Form))
        For Each a As Action(Of Form) In acciones
            pendientes.Enqueue(a)
        Next
    End Sub

    Public Function Responder(ByVal resultado As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = resultado
    End Function

    ''' <summary>Types a path into a file dialog and presses Open or Save.</summary>
    Public Function Elegir(ByVal ruta As String) As Action(Of Form)
        Return Sub(f)
                   Controles(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = ruta
                   ' Mono's file view makes thumbnails of images on another thread; closing before it
                   ' has finished can deadlock, so it gets time first.
                   For i As Integer = 1 To 25
                       Application.DoEvents()
                       Threading.Thread.Sleep(20)
                   Next
                   Controles(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    Public Function Controles(ByVal padre As Control) As IEnumerable(Of Control)
        Return padre.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function

    Public Function Campo(ByVal objeto As Object, ByVal nombre As String, Optional ByVal exigido As Boolean = True) As Object
        Dim tipo As Type = If(TypeOf objeto Is Type, CType(objeto, Type), objeto.GetType())
        Dim instancia As Object = If(TypeOf objeto Is Type, Nothing, objeto)
        Do While tipo IsNot Nothing
            Dim f As Reflection.FieldInfo = tipo.GetField(nombre, TODOS)
            If f IsNot Nothing Then Return f.GetValue(instancia)
            Dim p As Reflection.PropertyInfo = tipo.GetProperty(nombre, TODOS)
            If p IsNot Nothing Then Return p.GetValue(instancia)
            tipo = tipo.BaseType
        Loop
        If exigido Then Throw New MissingMemberException(nombre)
        Return Nothing
    End Function

    Public Function Llamar(ByVal objeto As Object, ByVal nombre As String, ByVal ParamArray args() As Object) As Object
        Dim tipo As Type = objeto.GetType()
        Do While tipo IsNot Nothing
            Dim m As Reflection.MethodInfo = tipo.GetMethods(TODOS).FirstOrDefault(Function(x) x.Name = nombre AndAlso x.GetParameters().Length = args.Length)
            If m IsNot Nothing Then Return m.Invoke(objeto, args)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMethodException(nombre)
    End Function

    ''' <summary>Raises a key press on a control as the keyboard would.</summary>
    Public Sub Tecla(ByVal control As Object, ByVal tecla As Keys)
        Llamar(control, "OnKeyDown", New KeyEventArgs(tecla))
        Application.DoEvents()
    End Sub

    ''' <summary>Sets what My.Application.CommandLineArgs gives the program.</summary>
    Public Sub Argumentos(ByVal ParamArray archivos() As String)
        Dim app As Object = GetType(Principal).Assembly.GetType("PelroLix.NET.My.MyProject").GetProperty("Application", TODOS).GetValue(Nothing)
        app.GetType().GetProperty("InternalCommandLine", TODOS).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(archivos))
    End Sub

    Public ReadOnly Property RutaPreferencias As String
        Get
            Return Campo(GetType(PreferenciasXML), "NOMBRE_XML_DEFAULT")
        End Get
    End Property

    ''' <summary>
    ''' The program's main window, started once as the program starts it, with a preferencias.xml
    ''' beside the program asking for a 12 x 16 grid.
    ''' </summary>
    Public ReadOnly Property Programa As Principal
        Get
            If principalCompartido Is Nothing Then
                IO.File.WriteAllText(RutaPreferencias, "<preferencias><menus><idioma>español</idioma></menus><mundo><tamaño filas=""12"" columnas=""16""/></mundo></preferencias>")
                Argumentos()
                principalCompartido = New Principal()
                principalCompartido.Show()
                Application.DoEvents()
                PestañasAlInicio = Pestañas().TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray()
                IO.File.Delete(RutaPreferencias)
            End If
            Return principalCompartido
        End Get
    End Property

    Public Function Pestañas() As TabControl
        Return Campo(Campo(Programa, "ctrlTabMundo"), "tabMundosAbiertos")
    End Function

    Public Function Visor() As visorMundo
        Return Campo(Programa, "visorMundoActual")
    End Function

    ''' <summary>The world shown in the selected tab.</summary>
    Public Function MundoActual() As Mundo
        Return Campo(Visor(), "mundoCompleto")
    End Function

    Public Function Menu(ByVal nombre As String) As ToolStripItem
        Return Campo(Programa, nombre)
    End Function

    ''' <summary>Screen cell at row fila from the top and column columna from the left, from 1.</summary>
    Public Function Celda(ByVal fila As Integer, ByVal columna As Integer) As cuadro
        Return CType(Campo(Visor(), "mundoDibujado"), cuadro(,))(fila, columna)
    End Function

    ''' <summary>The screen cell that shows world cell (x, y), which must be in view.</summary>
    Public Function CeldaDelMundo(ByVal x As Integer, ByVal y As Integer) As cuadro
        Dim fila As Integer = CInt(Campo(Visor(), "repeticionFilas")) + CInt(Llamar(Visor(), "getMinimaFilaVisible")) - y + 1
        Return Celda(fila, x - CType(Campo(Visor(), "barHorizontal"), HScrollBar).Value)
    End Function

    ''' <summary>A new untitled world in a new tab, through Archivo > Nuevo.</summary>
    Public Function MundoNuevo() As Mundo
        Menu("mniNuevo").PerformClick()
        Application.DoEvents()
        Return MundoActual()
    End Function

    Public Function Archivo(ByVal nombre As String) As String
        Return IO.Path.Combine(Carpeta, nombre)
    End Function
End Module
