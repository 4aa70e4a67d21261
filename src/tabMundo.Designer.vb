<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tabMundo
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tabMundo))
        Me.tabMundosAbiertos = New System.Windows.Forms.TabControl()
        Me.barMundos = New System.Windows.Forms.ToolStrip()
        Me.lblMochila = New System.Windows.Forms.ToolStripLabel()
        Me.txtMochila = New System.Windows.Forms.ToolStripTextBox()
        Me.btsMundos1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnINFINITO = New System.Windows.Forms.ToolStripButton()
        Me.btsMundos2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLocalizarAKarel = New System.Windows.Forms.ToolStripButton()
        Me.btnPared = New System.Windows.Forms.ToolStripButton()
        Me.sfdMundo = New System.Windows.Forms.SaveFileDialog()
        Me.ofdMundo = New System.Windows.Forms.OpenFileDialog()
        Me.barMundos.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMundosAbiertos
        '
        Me.tabMundosAbiertos.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabMundosAbiertos.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabMundosAbiertos.Location = New System.Drawing.Point(0, 0)
        Me.tabMundosAbiertos.Name = "tabMundosAbiertos"
        Me.tabMundosAbiertos.SelectedIndex = 0
        Me.tabMundosAbiertos.Size = New System.Drawing.Size(685, 23)
        Me.tabMundosAbiertos.TabIndex = 1
        '
        'barMundos
        '
        Me.barMundos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMochila, Me.txtMochila, Me.btsMundos1, Me.btnINFINITO, Me.btsMundos2, Me.btnLocalizarAKarel, Me.btnPared})
        Me.barMundos.Location = New System.Drawing.Point(0, 23)
        Me.barMundos.Name = "barMundos"
        Me.barMundos.Size = New System.Drawing.Size(685, 25)
        Me.barMundos.TabIndex = 2
        Me.barMundos.Text = "Barra de herramientas"
        '
        'lblMochila
        '
        Me.lblMochila.Name = "lblMochila"
        Me.lblMochila.Size = New System.Drawing.Size(151, 22)
        Me.lblMochila.Text = "Zumbadores en la mochila:"
        '
        'txtMochila
        '
        Me.txtMochila.MaxLength = 8
        Me.txtMochila.Name = "txtMochila"
        Me.txtMochila.Size = New System.Drawing.Size(60, 25)
        '
        'btsMundos1
        '
        Me.btsMundos1.Name = "btsMundos1"
        Me.btsMundos1.Size = New System.Drawing.Size(6, 25)
        '
        'btnINFINITO
        '
        Me.btnINFINITO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnINFINITO.Image = CType(resources.GetObject("btnINFINITO.Image"), System.Drawing.Image)
        Me.btnINFINITO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnINFINITO.Name = "btnINFINITO"
        Me.btnINFINITO.Size = New System.Drawing.Size(60, 22)
        Me.btnINFINITO.Text = "INFINITO"
        Me.btnINFINITO.ToolTipText = "Infinitos zumbadores en la mochila"
        '
        'btsMundos2
        '
        Me.btsMundos2.Name = "btsMundos2"
        Me.btsMundos2.Size = New System.Drawing.Size(6, 25)
        '
        'btnLocalizarAKarel
        '
        Me.btnLocalizarAKarel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLocalizarAKarel.Image = My.Resources.Resources.BuscaAKarel
        Me.btnLocalizarAKarel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLocalizarAKarel.Name = "btnLocalizarAKarel"
        Me.btnLocalizarAKarel.Size = New System.Drawing.Size(23, 22)
        Me.btnLocalizarAKarel.Text = "Localizar a Karel"
        '
        'btnPared
        '
        Me.btnPared.CheckOnClick = True
        Me.btnPared.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPared.Image = My.Resources.Resources.pared
        Me.btnPared.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPared.Name = "btnPared"
        Me.btnPared.Size = New System.Drawing.Size(23, 22)
        Me.btnPared.Text = "Pared larga"
        '
        'sfdMundo
        '
        Me.sfdMundo.DefaultExt = "kw"
        Me.sfdMundo.Filter = "Mundo antiguo de karel (*.mdo)|*.mdo|Mundo nuevo de karel (*.kw, *.in)|*.kw; *.i" & _
            "n|Todos los archivos (*.*)|*.*"
        Me.sfdMundo.Title = "Guardar mundo de Karel como"
        '
        'ofdMundo
        '
        Me.ofdMundo.Filter = "Mundos de karel (*.mdo, *.kw, *.in)|*.mdo;*.kw; *.in|Mundos antiguos de karel (*.m" & _
            "do)|*.mdo|Mundos nuevos de karel (*.kw, *.in)|*.kw; *.in|Todos los archivos (*.*)|*." & _
            "*"
        Me.ofdMundo.Multiselect = True
        Me.ofdMundo.Title = "Abrir mundo de Karel"
        '
        'tabMundo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barMundos)
        Me.Controls.Add(Me.tabMundosAbiertos)
        Me.Name = "tabMundo"
        Me.Size = New System.Drawing.Size(685, 488)
        Me.barMundos.ResumeLayout(False)
        Me.barMundos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMundosAbiertos As System.Windows.Forms.TabControl
    Friend WithEvents barMundos As System.Windows.Forms.ToolStrip
    Friend WithEvents lblMochila As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtMochila As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btsMundos1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnINFINITO As System.Windows.Forms.ToolStripButton
    Friend WithEvents btsMundos2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnLocalizarAKarel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPared As System.Windows.Forms.ToolStripButton
    Friend WithEvents sfdMundo As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ofdMundo As System.Windows.Forms.OpenFileDialog

End Class
