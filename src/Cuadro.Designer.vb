<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cuadro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cuadro))
        Me.lblBeepers = New System.Windows.Forms.Label()
        Me.imgGreen = New System.Windows.Forms.PictureBox()
        Me.imgCuadro = New System.Windows.Forms.PictureBox()
        CType(Me.imgGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCuadro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBeepers
        '
        Me.lblBeepers.BackColor = System.Drawing.Color.Transparent
        Me.lblBeepers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeepers.Location = New System.Drawing.Point(-8, 0)
        Me.lblBeepers.Name = "lblBeepers"
        Me.lblBeepers.Size = New System.Drawing.Size(TAMAÑO, 14)
        Me.lblBeepers.TabIndex = 2
        Me.lblBeepers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBeepers.Visible = False
        '
        'imgGreen
        '
        Me.imgGreen.BackColor = System.Drawing.Color.LawnGreen
        Me.imgGreen.Location = New System.Drawing.Point(6, 8)
        Me.imgGreen.Name = "imgGreen"
        Me.imgGreen.Size = New System.Drawing.Size(18, 14)
        Me.imgGreen.TabIndex = 1
        Me.imgGreen.TabStop = False
        Me.imgGreen.Visible = False
        '
        'imgCuadro
        '
        Me.imgCuadro.Image = CType(resources.GetObject("imgCuadro.Image"), System.Drawing.Image)
        Me.imgCuadro.Location = New System.Drawing.Point(0, 0)
        Me.imgCuadro.Name = "imgCuadro"
        Me.imgCuadro.Size = New System.Drawing.Size(TAMAÑO, TAMAÑO)
        Me.imgCuadro.TabIndex = 0
        Me.imgCuadro.TabStop = False
        '
        'cuadro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.imgGreen)
        Me.Controls.Add(Me.lblBeepers)
        Me.Controls.Add(Me.imgCuadro)
        Me.Name = "cuadro"
        Me.Size = New System.Drawing.Size(TAMAÑO, TAMAÑO)
        CType(Me.imgGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCuadro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgCuadro As System.Windows.Forms.PictureBox
    Friend WithEvents lblBeepers As System.Windows.Forms.Label
    Friend WithEvents imgGreen As System.Windows.Forms.PictureBox

End Class
