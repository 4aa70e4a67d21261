<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferencias
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferencias))
        Me.tabPrincipal = New System.Windows.Forms.TabControl()
        Me.tabMenu = New System.Windows.Forms.TabPage()
        Me.grpMetodos = New System.Windows.Forms.GroupBox()
        Me.rdbEspañol = New System.Windows.Forms.RadioButton()
        Me.imgIngles = New System.Windows.Forms.PictureBox()
        Me.rdbIngles = New System.Windows.Forms.RadioButton()
        Me.imgEspañol = New System.Windows.Forms.PictureBox()
        Me.tabMundo = New System.Windows.Forms.TabPage()
        Me.grpKarel = New System.Windows.Forms.GroupBox()
        Me.pnlIKarel = New System.Windows.Forms.Panel()
        Me.imgOeste = New System.Windows.Forms.PictureBox()
        Me.cboOeste = New System.Windows.Forms.ComboBox()
        Me.lblOeste = New System.Windows.Forms.Label()
        Me.imgEste = New System.Windows.Forms.PictureBox()
        Me.cboEste = New System.Windows.Forms.ComboBox()
        Me.lblEste = New System.Windows.Forms.Label()
        Me.imgSur = New System.Windows.Forms.PictureBox()
        Me.cboSur = New System.Windows.Forms.ComboBox()
        Me.lblSur = New System.Windows.Forms.Label()
        Me.imgNorte = New System.Windows.Forms.PictureBox()
        Me.cboNorte = New System.Windows.Forms.ComboBox()
        Me.lblNorte = New System.Windows.Forms.Label()
        Me.cboTema = New System.Windows.Forms.ComboBox()
        Me.lblTema = New System.Windows.Forms.Label()
        Me.grpTipoPared = New System.Windows.Forms.GroupBox()
        Me.rdbAlternar = New System.Windows.Forms.RadioButton()
        Me.rdbPoner = New System.Windows.Forms.RadioButton()
        Me.grpTamaño = New System.Windows.Forms.GroupBox()
        Me.lblFilas = New System.Windows.Forms.Label()
        Me.lblReiniciar = New System.Windows.Forms.Label()
        Me.nudFilas = New System.Windows.Forms.NumericUpDown()
        Me.lblNota = New System.Windows.Forms.Label()
        Me.nudColumnas = New System.Windows.Forms.NumericUpDown()
        Me.lblColumnas = New System.Windows.Forms.Label()
        Me.tabExportar = New System.Windows.Forms.TabPage()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnExportar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.sfdExportar = New System.Windows.Forms.SaveFileDialog()
        Me.ofdImportar = New System.Windows.Forms.OpenFileDialog()
        Me.ofdImagen = New System.Windows.Forms.OpenFileDialog()
        Me.tabPrincipal.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.grpMetodos.SuspendLayout()
        CType(Me.imgIngles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEspañol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMundo.SuspendLayout()
        Me.grpKarel.SuspendLayout()
        Me.pnlIKarel.SuspendLayout()
        CType(Me.imgOeste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNorte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTipoPared.SuspendLayout()
        Me.grpTamaño.SuspendLayout()
        CType(Me.nudFilas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudColumnas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExportar.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPrincipal
        '
        Me.tabPrincipal.Controls.Add(Me.tabMenu)
        Me.tabPrincipal.Controls.Add(Me.tabMundo)
        Me.tabPrincipal.Controls.Add(Me.tabExportar)
        Me.tabPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tabPrincipal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabPrincipal.Name = "tabPrincipal"
        Me.tabPrincipal.SelectedIndex = 0
        Me.tabPrincipal.Size = New System.Drawing.Size(768, 571)
        Me.tabPrincipal.TabIndex = 0
        '
        'tabMenu
        '
        Me.tabMenu.Controls.Add(Me.grpMetodos)
        Me.tabMenu.Location = New System.Drawing.Point(4, 25)
        Me.tabMenu.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabMenu.Size = New System.Drawing.Size(760, 542)
        Me.tabMenu.TabIndex = 1
        Me.tabMenu.Text = "Menú"
        Me.tabMenu.UseVisualStyleBackColor = True
        '
        'grpMetodos
        '
        Me.grpMetodos.Controls.Add(Me.rdbEspañol)
        Me.grpMetodos.Controls.Add(Me.imgIngles)
        Me.grpMetodos.Controls.Add(Me.rdbIngles)
        Me.grpMetodos.Controls.Add(Me.imgEspañol)
        Me.grpMetodos.Location = New System.Drawing.Point(27, 25)
        Me.grpMetodos.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMetodos.Name = "grpMetodos"
        Me.grpMetodos.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMetodos.Size = New System.Drawing.Size(713, 262)
        Me.grpMetodos.TabIndex = 5
        Me.grpMetodos.TabStop = False
        Me.grpMetodos.Text = "Métodos abreviados"
        '
        'rdbEspañol
        '
        Me.rdbEspañol.AutoSize = True
        Me.rdbEspañol.Checked = True
        Me.rdbEspañol.Location = New System.Drawing.Point(29, 23)
        Me.rdbEspañol.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdbEspañol.Name = "rdbEspañol"
        Me.rdbEspañol.Size = New System.Drawing.Size(80, 21)
        Me.rdbEspañol.TabIndex = 1
        Me.rdbEspañol.TabStop = True
        Me.rdbEspañol.Text = "Español"
        Me.rdbEspañol.UseVisualStyleBackColor = True
        '
        'imgIngles
        '
        Me.imgIngles.Image = My.Resources.Resources.ingles
        Me.imgIngles.Location = New System.Drawing.Point(377, 53)
        Me.imgIngles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgIngles.Name = "imgIngles"
        Me.imgIngles.Size = New System.Drawing.Size(237, 141)
        Me.imgIngles.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgIngles.TabIndex = 4
        Me.imgIngles.TabStop = False
        '
        'rdbIngles
        '
        Me.rdbIngles.AutoSize = True
        Me.rdbIngles.Location = New System.Drawing.Point(377, 23)
        Me.rdbIngles.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdbIngles.Name = "rdbIngles"
        Me.rdbIngles.Size = New System.Drawing.Size(66, 21)
        Me.rdbIngles.TabIndex = 2
        Me.rdbIngles.TabStop = True
        Me.rdbIngles.Text = "Inglés"
        Me.rdbIngles.UseVisualStyleBackColor = True
        '
        'imgEspañol
        '
        Me.imgEspañol.Image = My.Resources.Resources.español
        Me.imgEspañol.Location = New System.Drawing.Point(29, 52)
        Me.imgEspañol.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgEspañol.Name = "imgEspañol"
        Me.imgEspañol.Size = New System.Drawing.Size(237, 142)
        Me.imgEspañol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgEspañol.TabIndex = 3
        Me.imgEspañol.TabStop = False
        '
        'tabMundo
        '
        Me.tabMundo.Controls.Add(Me.grpKarel)
        Me.tabMundo.Controls.Add(Me.grpTipoPared)
        Me.tabMundo.Controls.Add(Me.grpTamaño)
        Me.tabMundo.Location = New System.Drawing.Point(4, 25)
        Me.tabMundo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabMundo.Name = "tabMundo"
        Me.tabMundo.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabMundo.Size = New System.Drawing.Size(760, 542)
        Me.tabMundo.TabIndex = 0
        Me.tabMundo.Text = "Mundo"
        Me.tabMundo.UseVisualStyleBackColor = True
        '
        'grpKarel
        '
        Me.grpKarel.Controls.Add(Me.pnlIKarel)
        Me.grpKarel.Controls.Add(Me.cboTema)
        Me.grpKarel.Controls.Add(Me.lblTema)
        Me.grpKarel.Location = New System.Drawing.Point(27, 235)
        Me.grpKarel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpKarel.Name = "grpKarel"
        Me.grpKarel.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpKarel.Size = New System.Drawing.Size(713, 279)
        Me.grpKarel.TabIndex = 10
        Me.grpKarel.TabStop = False
        Me.grpKarel.Text = "Karel"
        '
        'pnlIKarel
        '
        Me.pnlIKarel.Controls.Add(Me.imgOeste)
        Me.pnlIKarel.Controls.Add(Me.cboOeste)
        Me.pnlIKarel.Controls.Add(Me.lblOeste)
        Me.pnlIKarel.Controls.Add(Me.imgEste)
        Me.pnlIKarel.Controls.Add(Me.cboEste)
        Me.pnlIKarel.Controls.Add(Me.lblEste)
        Me.pnlIKarel.Controls.Add(Me.imgSur)
        Me.pnlIKarel.Controls.Add(Me.cboSur)
        Me.pnlIKarel.Controls.Add(Me.lblSur)
        Me.pnlIKarel.Controls.Add(Me.imgNorte)
        Me.pnlIKarel.Controls.Add(Me.cboNorte)
        Me.pnlIKarel.Controls.Add(Me.lblNorte)
        Me.pnlIKarel.Location = New System.Drawing.Point(31, 79)
        Me.pnlIKarel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlIKarel.Name = "pnlIKarel"
        Me.pnlIKarel.Size = New System.Drawing.Size(655, 176)
        Me.pnlIKarel.TabIndex = 19
        '
        'imgOeste
        '
        Me.imgOeste.Location = New System.Drawing.Point(625, 97)
        Me.imgOeste.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgOeste.Name = "imgOeste"
        Me.imgOeste.Size = New System.Drawing.Size(27, 25)
        Me.imgOeste.TabIndex = 31
        Me.imgOeste.TabStop = False
        '
        'cboOeste
        '
        Me.cboOeste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOeste.FormattingEnabled = True
        Me.cboOeste.Items.AddRange(New Object() {"Azul", "Rojo", "Verde", "Amarillo", "Personalizado"})
        Me.cboOeste.Location = New System.Drawing.Point(455, 97)
        Me.cboOeste.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOeste.Name = "cboOeste"
        Me.cboOeste.Size = New System.Drawing.Size(160, 24)
        Me.cboOeste.TabIndex = 29
        '
        'lblOeste
        '
        Me.lblOeste.AutoSize = True
        Me.lblOeste.Location = New System.Drawing.Point(397, 101)
        Me.lblOeste.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOeste.Name = "lblOeste"
        Me.lblOeste.Size = New System.Drawing.Size(50, 17)
        Me.lblOeste.TabIndex = 28
        Me.lblOeste.Text = "Oeste:"
        '
        'imgEste
        '
        Me.imgEste.Location = New System.Drawing.Point(625, 15)
        Me.imgEste.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgEste.Name = "imgEste"
        Me.imgEste.Size = New System.Drawing.Size(27, 25)
        Me.imgEste.TabIndex = 27
        Me.imgEste.TabStop = False
        '
        'cboEste
        '
        Me.cboEste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEste.FormattingEnabled = True
        Me.cboEste.Items.AddRange(New Object() {"Azul", "Rojo", "Verde", "Amarillo", "Personalizado"})
        Me.cboEste.Location = New System.Drawing.Point(455, 15)
        Me.cboEste.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboEste.Name = "cboEste"
        Me.cboEste.Size = New System.Drawing.Size(160, 24)
        Me.cboEste.TabIndex = 25
        '
        'lblEste
        '
        Me.lblEste.AutoSize = True
        Me.lblEste.Location = New System.Drawing.Point(397, 18)
        Me.lblEste.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEste.Name = "lblEste"
        Me.lblEste.Size = New System.Drawing.Size(40, 17)
        Me.lblEste.TabIndex = 24
        Me.lblEste.Text = "Este:"
        '
        'imgSur
        '
        Me.imgSur.Location = New System.Drawing.Point(229, 98)
        Me.imgSur.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgSur.Name = "imgSur"
        Me.imgSur.Size = New System.Drawing.Size(27, 25)
        Me.imgSur.TabIndex = 23
        Me.imgSur.TabStop = False
        '
        'cboSur
        '
        Me.cboSur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSur.FormattingEnabled = True
        Me.cboSur.Items.AddRange(New Object() {"Azul", "Rojo", "Verde", "Amarillo", "Personalizado"})
        Me.cboSur.Location = New System.Drawing.Point(59, 98)
        Me.cboSur.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboSur.Name = "cboSur"
        Me.cboSur.Size = New System.Drawing.Size(160, 24)
        Me.cboSur.TabIndex = 21
        '
        'lblSur
        '
        Me.lblSur.AutoSize = True
        Me.lblSur.Location = New System.Drawing.Point(1, 102)
        Me.lblSur.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSur.Name = "lblSur"
        Me.lblSur.Size = New System.Drawing.Size(34, 17)
        Me.lblSur.TabIndex = 20
        Me.lblSur.Text = "Sur:"
        '
        'imgNorte
        '
        Me.imgNorte.Location = New System.Drawing.Point(229, 15)
        Me.imgNorte.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.imgNorte.Name = "imgNorte"
        Me.imgNorte.Size = New System.Drawing.Size(27, 25)
        Me.imgNorte.TabIndex = 19
        Me.imgNorte.TabStop = False
        '
        'cboNorte
        '
        Me.cboNorte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNorte.FormattingEnabled = True
        Me.cboNorte.Items.AddRange(New Object() {"Azul", "Rojo", "Verde", "Amarillo", "Personalizado"})
        Me.cboNorte.Location = New System.Drawing.Point(59, 15)
        Me.cboNorte.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboNorte.Name = "cboNorte"
        Me.cboNorte.Size = New System.Drawing.Size(160, 24)
        Me.cboNorte.TabIndex = 17
        '
        'lblNorte
        '
        Me.lblNorte.AutoSize = True
        Me.lblNorte.Location = New System.Drawing.Point(1, 18)
        Me.lblNorte.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNorte.Name = "lblNorte"
        Me.lblNorte.Size = New System.Drawing.Size(47, 17)
        Me.lblNorte.TabIndex = 16
        Me.lblNorte.Text = "Norte:"
        '
        'cboTema
        '
        Me.cboTema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTema.FormattingEnabled = True
        Me.cboTema.Items.AddRange(New Object() {"Azul", "Rojo", "Verde", "Amarillo", "Personalizado"})
        Me.cboTema.Location = New System.Drawing.Point(289, 46)
        Me.cboTema.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboTema.Name = "cboTema"
        Me.cboTema.Size = New System.Drawing.Size(160, 24)
        Me.cboTema.TabIndex = 17
        '
        'lblTema
        '
        Me.lblTema.AutoSize = True
        Me.lblTema.Location = New System.Drawing.Point(232, 49)
        Me.lblTema.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTema.Name = "lblTema"
        Me.lblTema.Size = New System.Drawing.Size(45, 17)
        Me.lblTema.TabIndex = 16
        Me.lblTema.Text = "Color:"
        '
        'grpTipoPared
        '
        Me.grpTipoPared.Controls.Add(Me.rdbAlternar)
        Me.grpTipoPared.Controls.Add(Me.rdbPoner)
        Me.grpTipoPared.Location = New System.Drawing.Point(27, 165)
        Me.grpTipoPared.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTipoPared.Name = "grpTipoPared"
        Me.grpTipoPared.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTipoPared.Size = New System.Drawing.Size(713, 63)
        Me.grpTipoPared.TabIndex = 9
        Me.grpTipoPared.TabStop = False
        Me.grpTipoPared.Text = "Comportamiento de pared larga"
        '
        'rdbAlternar
        '
        Me.rdbAlternar.AutoSize = True
        Me.rdbAlternar.Location = New System.Drawing.Point(353, 28)
        Me.rdbAlternar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdbAlternar.Name = "rdbAlternar"
        Me.rdbAlternar.Size = New System.Drawing.Size(135, 21)
        Me.rdbAlternar.TabIndex = 1
        Me.rdbAlternar.TabStop = True
        Me.rdbAlternar.Text = "Alternar paredes"
        Me.rdbAlternar.UseVisualStyleBackColor = True
        '
        'rdbPoner
        '
        Me.rdbPoner.AutoSize = True
        Me.rdbPoner.Checked = True
        Me.rdbPoner.Location = New System.Drawing.Point(103, 28)
        Me.rdbPoner.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdbPoner.Name = "rdbPoner"
        Me.rdbPoner.Size = New System.Drawing.Size(178, 21)
        Me.rdbPoner.TabIndex = 0
        Me.rdbPoner.TabStop = True
        Me.rdbPoner.Text = "Siempre poner paredes"
        Me.rdbPoner.UseVisualStyleBackColor = True
        '
        'grpTamaño
        '
        Me.grpTamaño.Controls.Add(Me.lblFilas)
        Me.grpTamaño.Controls.Add(Me.lblReiniciar)
        Me.grpTamaño.Controls.Add(Me.nudFilas)
        Me.grpTamaño.Controls.Add(Me.lblNota)
        Me.grpTamaño.Controls.Add(Me.nudColumnas)
        Me.grpTamaño.Controls.Add(Me.lblColumnas)
        Me.grpTamaño.Location = New System.Drawing.Point(27, 25)
        Me.grpTamaño.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTamaño.Name = "grpTamaño"
        Me.grpTamaño.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTamaño.Size = New System.Drawing.Size(713, 133)
        Me.grpTamaño.TabIndex = 8
        Me.grpTamaño.TabStop = False
        Me.grpTamaño.Text = "Tamaño máximo del mundo"
        '
        'lblFilas
        '
        Me.lblFilas.AutoSize = True
        Me.lblFilas.Location = New System.Drawing.Point(99, 37)
        Me.lblFilas.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFilas.Name = "lblFilas"
        Me.lblFilas.Size = New System.Drawing.Size(41, 17)
        Me.lblFilas.TabIndex = 3
        Me.lblFilas.Text = "Filas:"
        '
        'lblReiniciar
        '
        Me.lblReiniciar.AutoSize = True
        Me.lblReiniciar.ForeColor = System.Drawing.Color.Red
        Me.lblReiniciar.Location = New System.Drawing.Point(13, 102)
        Me.lblReiniciar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblReiniciar.Name = "lblReiniciar"
        Me.lblReiniciar.Size = New System.Drawing.Size(372, 17)
        Me.lblReiniciar.TabIndex = 7
        Me.lblReiniciar.Text = "Karel debe reiniciarse para que los cambios surtan efecto"
        Me.lblReiniciar.Visible = False
        '
        'nudFilas
        '
        Me.nudFilas.Location = New System.Drawing.Point(148, 34)
        Me.nudFilas.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudFilas.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFilas.Name = "nudFilas"
        Me.nudFilas.Size = New System.Drawing.Size(73, 22)
        Me.nudFilas.TabIndex = 2
        Me.nudFilas.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblNota
        '
        Me.lblNota.AutoSize = True
        Me.lblNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNota.Location = New System.Drawing.Point(13, 73)
        Me.lblNota.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNota.Name = "lblNota"
        Me.lblNota.Size = New System.Drawing.Size(681, 17)
        Me.lblNota.TabIndex = 6
        Me.lblNota.Text = "Un mundo más grande ocupa más memoria y tarda más en cargar, pero se ve mejor en " & _
            "pantallas grandes."
        '
        'nudColumnas
        '
        Me.nudColumnas.Location = New System.Drawing.Point(432, 34)
        Me.nudColumnas.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudColumnas.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudColumnas.Name = "nudColumnas"
        Me.nudColumnas.Size = New System.Drawing.Size(73, 22)
        Me.nudColumnas.TabIndex = 4
        Me.nudColumnas.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblColumnas
        '
        Me.lblColumnas.AutoSize = True
        Me.lblColumnas.Location = New System.Drawing.Point(349, 37)
        Me.lblColumnas.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColumnas.Name = "lblColumnas"
        Me.lblColumnas.Size = New System.Drawing.Size(74, 17)
        Me.lblColumnas.TabIndex = 5
        Me.lblColumnas.Text = "Columnas:"
        '
        'tabExportar
        '
        Me.tabExportar.Controls.Add(Me.btnBorrar)
        Me.tabExportar.Controls.Add(Me.btnImportar)
        Me.tabExportar.Controls.Add(Me.btnExportar)
        Me.tabExportar.Location = New System.Drawing.Point(4, 25)
        Me.tabExportar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabExportar.Name = "tabExportar"
        Me.tabExportar.Size = New System.Drawing.Size(760, 542)
        Me.tabExportar.TabIndex = 2
        Me.tabExportar.Text = "Exportar / Importar"
        Me.tabExportar.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Location = New System.Drawing.Point(281, 372)
        Me.btnBorrar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(189, 41)
        Me.btnBorrar.TabIndex = 2
        Me.btnBorrar.Text = "Borrar preferencias"
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Location = New System.Drawing.Point(281, 223)
        Me.btnImportar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(189, 41)
        Me.btnImportar.TabIndex = 1
        Me.btnImportar.Text = "Importar preferencias"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnExportar
        '
        Me.btnExportar.Location = New System.Drawing.Point(281, 64)
        Me.btnExportar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(189, 41)
        Me.btnExportar.TabIndex = 0
        Me.btnExportar.Text = "Exportar preferencias"
        Me.btnExportar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(164, 574)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(100, 28)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(499, 574)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(100, 28)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'sfdExportar
        '
        Me.sfdExportar.DefaultExt = "xml"
        Me.sfdExportar.Filter = "Archivos xml (*.xml)|*.xml"
        Me.sfdExportar.Title = "Exportar preferencias"
        '
        'ofdImportar
        '
        Me.ofdImportar.DefaultExt = "xml"
        Me.ofdImportar.Filter = "Archivos xml (*.xml)|*.xml"
        Me.ofdImportar.Title = "Importar preferencias"
        '
        'ofdImagen
        '
        Me.ofdImagen.Filter = "Archivos de Imágenes (*.jpg;*.png;*.bmp)|*.jpg;*.png;*.bmp"
        Me.ofdImagen.Title = "Cargar imagen"
        '
        'Preferencias
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(768, 613)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tabPrincipal)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = "Preferencias"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferencias"
        Me.tabPrincipal.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.grpMetodos.ResumeLayout(False)
        Me.grpMetodos.PerformLayout()
        CType(Me.imgIngles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEspañol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMundo.ResumeLayout(False)
        Me.grpKarel.ResumeLayout(False)
        Me.grpKarel.PerformLayout()
        Me.pnlIKarel.ResumeLayout(False)
        Me.pnlIKarel.PerformLayout()
        CType(Me.imgOeste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNorte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTipoPared.ResumeLayout(False)
        Me.grpTipoPared.PerformLayout()
        Me.grpTamaño.ResumeLayout(False)
        Me.grpTamaño.PerformLayout()
        CType(Me.nudFilas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudColumnas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExportar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents tabMundo As System.Windows.Forms.TabPage
    Friend WithEvents tabMenu As System.Windows.Forms.TabPage
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents tabExportar As System.Windows.Forms.TabPage
    Friend WithEvents rdbIngles As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEspañol As System.Windows.Forms.RadioButton
    Friend WithEvents imgEspañol As System.Windows.Forms.PictureBox
    Friend WithEvents imgIngles As System.Windows.Forms.PictureBox
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents sfdExportar As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents ofdImportar As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents lblColumnas As System.Windows.Forms.Label
    Friend WithEvents nudColumnas As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFilas As System.Windows.Forms.Label
    Friend WithEvents nudFilas As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNota As System.Windows.Forms.Label
    Friend WithEvents lblReiniciar As System.Windows.Forms.Label
    Friend WithEvents grpTamaño As System.Windows.Forms.GroupBox
    Friend WithEvents grpMetodos As System.Windows.Forms.GroupBox
    Friend WithEvents grpTipoPared As System.Windows.Forms.GroupBox
    Friend WithEvents rdbAlternar As System.Windows.Forms.RadioButton
    Friend WithEvents rdbPoner As System.Windows.Forms.RadioButton
    Friend WithEvents grpKarel As System.Windows.Forms.GroupBox
    Friend WithEvents ofdImagen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboTema As System.Windows.Forms.ComboBox
    Friend WithEvents lblTema As System.Windows.Forms.Label
    Friend WithEvents pnlIKarel As System.Windows.Forms.Panel
    Friend WithEvents imgOeste As System.Windows.Forms.PictureBox
    Friend WithEvents cboOeste As System.Windows.Forms.ComboBox
    Friend WithEvents lblOeste As System.Windows.Forms.Label
    Friend WithEvents imgEste As System.Windows.Forms.PictureBox
    Friend WithEvents cboEste As System.Windows.Forms.ComboBox
    Friend WithEvents lblEste As System.Windows.Forms.Label
    Friend WithEvents imgSur As System.Windows.Forms.PictureBox
    Friend WithEvents cboSur As System.Windows.Forms.ComboBox
    Friend WithEvents lblSur As System.Windows.Forms.Label
    Friend WithEvents imgNorte As System.Windows.Forms.PictureBox
    Friend WithEvents cboNorte As System.Windows.Forms.ComboBox
    Friend WithEvents lblNorte As System.Windows.Forms.Label
End Class
