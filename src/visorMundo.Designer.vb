<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class visorMundo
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
        Me.barHorizontal = New System.Windows.Forms.HScrollBar()
        Me.barVertical = New System.Windows.Forms.VScrollBar()
        Me.txtBeepers = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'barHorizontal
        '
        Me.barHorizontal.Location = New System.Drawing.Point(0, 0)
        Me.barHorizontal.Name = "barHorizontal"
        Me.barHorizontal.Size = New System.Drawing.Size(407, 17)
        Me.barHorizontal.TabIndex = 1
        '
        'barVertical
        '
        Me.barVertical.Location = New System.Drawing.Point(405, 17)
        Me.barVertical.Maximum = 0
        Me.barVertical.Minimum = -100
        Me.barVertical.Name = "barVertical"
        Me.barVertical.Size = New System.Drawing.Size(17, 290)
        Me.barVertical.TabIndex = 2
        '
        'txtBeepers
        '
        Me.txtBeepers.Location = New System.Drawing.Point(65, 71)
        Me.txtBeepers.MaxLength = 3
        Me.txtBeepers.Name = "txtBeepers"
        Me.txtBeepers.Size = New System.Drawing.Size(25, 20)
        Me.txtBeepers.TabIndex = 3
        Me.txtBeepers.Tag = "0_0"
        Me.txtBeepers.Visible = False
        '
        'visorMundo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtBeepers)
        Me.Controls.Add(Me.barVertical)
        Me.Controls.Add(Me.barHorizontal)
        Me.Name = "visorMundo"
        Me.Size = New System.Drawing.Size(422, 307)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barHorizontal As System.Windows.Forms.HScrollBar
    Friend WithEvents barVertical As System.Windows.Forms.VScrollBar
    Friend WithEvents txtBeepers As System.Windows.Forms.TextBox

End Class
