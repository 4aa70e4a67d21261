<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principal
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principal))
        Me.mnuMenu = New System.Windows.Forms.MenuStrip
        Me.mnuArchivo = New System.Windows.Forms.ToolStripMenuItem
        Me.mniNuevo = New System.Windows.Forms.ToolStripMenuItem
        Me.mniAbrir = New System.Windows.Forms.ToolStripMenuItem
        Me.mniGuardar = New System.Windows.Forms.ToolStripMenuItem
        Me.mniGuardarComo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnsGeneral = New System.Windows.Forms.ToolStripSeparator
        Me.mniCerrar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMundo = New System.Windows.Forms.ToolStripMenuItem
        Me.mniLocalizar = New System.Windows.Forms.ToolStripMenuItem
        Me.mniPared = New System.Windows.Forms.ToolStripMenuItem
        Me.mnsMundo = New System.Windows.Forms.ToolStripSeparator
        Me.mniMundoSiguiente = New System.Windows.Forms.ToolStripMenuItem
        Me.mniMundoAnterior = New System.Windows.Forms.ToolStripMenuItem
        Me.mnsMundo2 = New System.Windows.Forms.ToolStripSeparator
        Me.mniPreferenciasMundo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAyuda = New System.Windows.Forms.ToolStripMenuItem
        Me.mniAcercaDe = New System.Windows.Forms.ToolStripMenuItem
        Me.barGeneral = New System.Windows.Forms.ToolStrip
        Me.btnNuevo = New System.Windows.Forms.ToolStripButton
        Me.btnAbrir = New System.Windows.Forms.ToolStripButton
        Me.btnGuardar = New System.Windows.Forms.ToolStripButton
        Me.btnGuardarComo = New System.Windows.Forms.ToolStripButton
        Me.btsGeneral = New System.Windows.Forms.ToolStripSeparator
        Me.btnCerrar = New System.Windows.Forms.ToolStripButton
        Me.ofdMundo = New System.Windows.Forms.OpenFileDialog
        Me.sfdMundo = New System.Windows.Forms.SaveFileDialog
        Me.ctrlTabMundo = New PelroLix.NET.tabMundo
        Me.mnuMenu.SuspendLayout()
        Me.barGeneral.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMenu
        '
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo, Me.mnuMundo, Me.mnuAyuda})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuMenu.Size = New System.Drawing.Size(1079, 28)
        Me.mnuMenu.TabIndex = 1
        Me.mnuMenu.Text = "MenuStrip1"
        '
        'mnuArchivo
        '
        Me.mnuArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniNuevo, Me.mniAbrir, Me.mniGuardar, Me.mniGuardarComo, Me.mnsGeneral, Me.mniCerrar, Me.ToolStripSeparator1, Me.SalirToolStripMenuItem})
        Me.mnuArchivo.Name = "mnuArchivo"
        Me.mnuArchivo.Size = New System.Drawing.Size(71, 24)
        Me.mnuArchivo.Text = "&Archivo"
        '
        'mniNuevo
        '
        Me.mniNuevo.Image = Global.PelroLix.NET.My.Resources.Resources.icon_new
        Me.mniNuevo.Name = "mniNuevo"
        Me.mniNuevo.ShortcutKeyDisplayString = ""
        Me.mniNuevo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mniNuevo.Size = New System.Drawing.Size(274, 24)
        Me.mniNuevo.Text = "&Nuevo"
        '
        'mniAbrir
        '
        Me.mniAbrir.Image = Global.PelroLix.NET.My.Resources.Resources.icon_open
        Me.mniAbrir.Name = "mniAbrir"
        Me.mniAbrir.ShortcutKeyDisplayString = ""
        Me.mniAbrir.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mniAbrir.Size = New System.Drawing.Size(274, 24)
        Me.mniAbrir.Text = "&Abrir..."
        '
        'mniGuardar
        '
        Me.mniGuardar.Image = Global.PelroLix.NET.My.Resources.Resources.icon_save
        Me.mniGuardar.Name = "mniGuardar"
        Me.mniGuardar.ShortcutKeyDisplayString = ""
        Me.mniGuardar.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mniGuardar.Size = New System.Drawing.Size(274, 24)
        Me.mniGuardar.Text = "&Guardar..."
        '
        'mniGuardarComo
        '
        Me.mniGuardarComo.Image = Global.PelroLix.NET.My.Resources.Resources.icon_save
        Me.mniGuardarComo.Name = "mniGuardarComo"
        Me.mniGuardarComo.ShortcutKeyDisplayString = ""
        Me.mniGuardarComo.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mniGuardarComo.Size = New System.Drawing.Size(274, 24)
        Me.mniGuardarComo.Text = "Guardar &como..."
        '
        'mnsGeneral
        '
        Me.mnsGeneral.Name = "mnsGeneral"
        Me.mnsGeneral.Size = New System.Drawing.Size(271, 6)
        '
        'mniCerrar
        '
        Me.mniCerrar.Image = Global.PelroLix.NET.My.Resources.Resources.icon_close
        Me.mniCerrar.Name = "mniCerrar"
        Me.mniCerrar.ShortcutKeyDisplayString = ""
        Me.mniCerrar.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mniCerrar.Size = New System.Drawing.Size(274, 24)
        Me.mniCerrar.Text = "&Ce&rrar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(271, 6)
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        Me.SalirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.SalirToolStripMenuItem.Size = New System.Drawing.Size(274, 24)
        Me.SalirToolStripMenuItem.Text = "Salir"
        '
        'mnuMundo
        '
        Me.mnuMundo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniLocalizar, Me.mniPared, Me.mnsMundo, Me.mniMundoSiguiente, Me.mniMundoAnterior, Me.mnsMundo2, Me.mniPreferenciasMundo})
        Me.mnuMundo.Name = "mnuMundo"
        Me.mnuMundo.Size = New System.Drawing.Size(68, 24)
        Me.mnuMundo.Text = "&Mundo"
        '
        'mniLocalizar
        '
        Me.mniLocalizar.Image = Global.PelroLix.NET.My.Resources.Resources.BuscaAKarel
        Me.mniLocalizar.Name = "mniLocalizar"
        Me.mniLocalizar.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mniLocalizar.Size = New System.Drawing.Size(266, 24)
        Me.mniLocalizar.Text = "&Localizar a Karel"
        '
        'mniPared
        '
        Me.mniPared.CheckOnClick = True
        Me.mniPared.Image = Global.PelroLix.NET.My.Resources.Resources.pared
        Me.mniPared.Name = "mniPared"
        Me.mniPared.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mniPared.Size = New System.Drawing.Size(266, 24)
        Me.mniPared.Text = "&Pared larga"
        '
        'mnsMundo
        '
        Me.mnsMundo.Name = "mnsMundo"
        Me.mnsMundo.Size = New System.Drawing.Size(263, 6)
        '
        'mniMundoSiguiente
        '
        Me.mniMundoSiguiente.Name = "mniMundoSiguiente"
        Me.mniMundoSiguiente.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.mniMundoSiguiente.Size = New System.Drawing.Size(266, 24)
        Me.mniMundoSiguiente.Text = "Mundo &siguiente"
        '
        'mniMundoAnterior
        '
        Me.mniMundoAnterior.Name = "mniMundoAnterior"
        Me.mniMundoAnterior.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.mniMundoAnterior.Size = New System.Drawing.Size(266, 24)
        Me.mniMundoAnterior.Text = "Mundo &anterior"
        '
        'mnsMundo2
        '
        Me.mnsMundo2.Name = "mnsMundo2"
        Me.mnsMundo2.Size = New System.Drawing.Size(263, 6)
        '
        'mniPreferenciasMundo
        '
        Me.mniPreferenciasMundo.Name = "mniPreferenciasMundo"
        Me.mniPreferenciasMundo.Size = New System.Drawing.Size(266, 24)
        Me.mniPreferenciasMundo.Text = "Preferencias..."
        '
        'mnuAyuda
        '
        Me.mnuAyuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAcercaDe})
        Me.mnuAyuda.Name = "mnuAyuda"
        Me.mnuAyuda.Size = New System.Drawing.Size(57, 24)
        Me.mnuAyuda.Text = "Ay&uda"
        '
        'mniAcercaDe
        '
        Me.mniAcercaDe.Name = "mniAcercaDe"
        Me.mniAcercaDe.Size = New System.Drawing.Size(266, 24)
        Me.mniAcercaDe.Text = "&Acerca de..."
        '
        'barGeneral
        '
        Me.barGeneral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNuevo, Me.btnAbrir, Me.btnGuardar, Me.btnGuardarComo, Me.btsGeneral, Me.btnCerrar})
        Me.barGeneral.Location = New System.Drawing.Point(0, 28)
        Me.barGeneral.Name = "barGeneral"
        Me.barGeneral.Size = New System.Drawing.Size(1079, 27)
        Me.barGeneral.TabIndex = 2
        Me.barGeneral.Text = "Barra de control"
        '
        'btnNuevo
        '
        Me.btnNuevo.Image = Global.PelroLix.NET.My.Resources.Resources.icon_new
        Me.btnNuevo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(72, 24)
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.ToolTipText = "Nuevo mundo"
        '
        'btnAbrir
        '
        Me.btnAbrir.Image = Global.PelroLix.NET.My.Resources.Resources.icon_open
        Me.btnAbrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAbrir.Name = "btnAbrir"
        Me.btnAbrir.Size = New System.Drawing.Size(62, 24)
        Me.btnAbrir.Text = "Abrir"
        Me.btnAbrir.ToolTipText = "Abrir mundo"
        '
        'btnGuardar
        '
        Me.btnGuardar.Image = Global.PelroLix.NET.My.Resources.Resources.icon_save
        Me.btnGuardar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(82, 24)
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.ToolTipText = "Guardar mundo"
        '
        'btnGuardarComo
        '
        Me.btnGuardarComo.Image = Global.PelroLix.NET.My.Resources.Resources.icon_save
        Me.btnGuardarComo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarComo.Name = "btnGuardarComo"
        Me.btnGuardarComo.Size = New System.Drawing.Size(124, 24)
        Me.btnGuardarComo.Text = "Guardar como"
        Me.btnGuardarComo.ToolTipText = "Guardar mundo como"
        '
        'btsGeneral
        '
        Me.btsGeneral.Name = "btsGeneral"
        Me.btsGeneral.Size = New System.Drawing.Size(6, 27)
        '
        'btnCerrar
        '
        Me.btnCerrar.Image = Global.PelroLix.NET.My.Resources.Resources.icon_close
        Me.btnCerrar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(69, 24)
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.ToolTipText = "Cerrar mundo"
        '
        'ofdMundo
        '
        Me.ofdMundo.Filter = "Mundos de karel (*.mdo, *.kw, *.in)|*.mdo;*.kw; *.in|Mundos antiguos de karel (*" & _
            ".mdo)|*.mdo|Mundos nuevos de karel (*.kw, *.in)|*.kw; *.in|Todos los archivos (*." & _
            "*)|*.*"
        Me.ofdMundo.Multiselect = True
        Me.ofdMundo.Title = "Abrir mundo de Karel"
        '
        'sfdMundo
        '
        Me.sfdMundo.DefaultExt = "kw"
        Me.sfdMundo.Filter = "Mundo antiguo de karel (*.mdo)|*.mdo|Mundo nuevo de karel (*.kw, *.in)|*.kw; *.in|Tod" & _
            "os los archivos (*.*)|*.*"
        Me.sfdMundo.Title = "Guardar mundo de Karel como"
        '
        'ctrlTabMundo
        '
        Me.ctrlTabMundo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlTabMundo.Location = New System.Drawing.Point(0, 55)
        Me.ctrlTabMundo.Margin = New System.Windows.Forms.Padding(5)
        Me.ctrlTabMundo.Name = "ctrlTabMundo"
        Me.ctrlTabMundo.Size = New System.Drawing.Size(1079, 637)
        Me.ctrlTabMundo.TabIndex = 3
        '
        'Principal
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1079, 692)
        Me.Controls.Add(Me.ctrlTabMundo)
        Me.Controls.Add(Me.barGeneral)
        Me.Controls.Add(Me.mnuMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMenu
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(794, 420)
        Me.Name = "Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor de Mundos de Karel"
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.barGeneral.ResumeLayout(False)
        Me.barGeneral.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuArchivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniNuevo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniAbrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniGuardar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniGuardarComo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniCerrar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnsGeneral As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents barGeneral As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNuevo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAbrir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarComo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btsGeneral As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCerrar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ofdMundo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdMundo As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuMundo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniLocalizar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniPared As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnsMundo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mniMundoSiguiente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniMundoAnterior As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnsMundo2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mniPreferenciasMundo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctrlTabMundo As PelroLix.NET.tabMundo
    Friend WithEvents mnuAyuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniAcercaDe As System.Windows.Forms.ToolStripMenuItem

End Class
