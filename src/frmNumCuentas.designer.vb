<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNumCuentas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNumCuentas))
        Me.lbCuentaImporte = New System.Windows.Forms.Label()
        Me.txtCuentaImporte = New System.Windows.Forms.TextBox()
        Me.txtCuentaBanco = New System.Windows.Forms.TextBox()
        Me.lbCuentaBanco = New System.Windows.Forms.Label()
        Me.txtCuentaIsr = New System.Windows.Forms.TextBox()
        Me.lbCuentaIsr = New System.Windows.Forms.Label()
        Me.txtCuentaIva = New System.Windows.Forms.TextBox()
        Me.lbCuentaIva = New System.Windows.Forms.Label()
        Me.txtIepsRetenciones = New System.Windows.Forms.TextBox()
        Me.lbCuentaIepsRetencion = New System.Windows.Forms.Label()
        Me.txtIsrRetenciones = New System.Windows.Forms.TextBox()
        Me.lbIsrRetencion = New System.Windows.Forms.Label()
        Me.txtIvaRetenciones = New System.Windows.Forms.TextBox()
        Me.lbCuentaIvaRetencion = New System.Windows.Forms.Label()
        Me.txtCuentaIeps = New System.Windows.Forms.TextBox()
        Me.lbCuentaIeps = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbCuentaImporte
        '
        Me.lbCuentaImporte.AutoSize = True
        Me.lbCuentaImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaImporte.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaImporte.Location = New System.Drawing.Point(12, 35)
        Me.lbCuentaImporte.Name = "lbCuentaImporte"
        Me.lbCuentaImporte.Size = New System.Drawing.Size(136, 16)
        Me.lbCuentaImporte.TabIndex = 0
        Me.lbCuentaImporte.Text = "Cuenta De Importe"
        '
        'txtCuentaImporte
        '
        Me.txtCuentaImporte.Location = New System.Drawing.Point(19, 22)
        Me.txtCuentaImporte.Name = "txtCuentaImporte"
        Me.txtCuentaImporte.Size = New System.Drawing.Size(238, 20)
        Me.txtCuentaImporte.TabIndex = 0
        '
        'txtCuentaBanco
        '
        Me.txtCuentaBanco.Location = New System.Drawing.Point(19, 62)
        Me.txtCuentaBanco.Name = "txtCuentaBanco"
        Me.txtCuentaBanco.Size = New System.Drawing.Size(238, 20)
        Me.txtCuentaBanco.TabIndex = 1
        '
        'lbCuentaBanco
        '
        Me.lbCuentaBanco.AutoSize = True
        Me.lbCuentaBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaBanco.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaBanco.Location = New System.Drawing.Point(12, 75)
        Me.lbCuentaBanco.Name = "lbCuentaBanco"
        Me.lbCuentaBanco.Size = New System.Drawing.Size(128, 16)
        Me.lbCuentaBanco.TabIndex = 2
        Me.lbCuentaBanco.Text = "Cuenta De Banco"
        '
        'txtCuentaIsr
        '
        Me.txtCuentaIsr.Location = New System.Drawing.Point(19, 146)
        Me.txtCuentaIsr.Name = "txtCuentaIsr"
        Me.txtCuentaIsr.Size = New System.Drawing.Size(238, 20)
        Me.txtCuentaIsr.TabIndex = 3
        '
        'lbCuentaIsr
        '
        Me.lbCuentaIsr.AutoSize = True
        Me.lbCuentaIsr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaIsr.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaIsr.Location = New System.Drawing.Point(12, 159)
        Me.lbCuentaIsr.Name = "lbCuentaIsr"
        Me.lbCuentaIsr.Size = New System.Drawing.Size(85, 16)
        Me.lbCuentaIsr.TabIndex = 6
        Me.lbCuentaIsr.Text = "Cuenta ISR"
        '
        'txtCuentaIva
        '
        Me.txtCuentaIva.Location = New System.Drawing.Point(19, 106)
        Me.txtCuentaIva.Name = "txtCuentaIva"
        Me.txtCuentaIva.Size = New System.Drawing.Size(238, 20)
        Me.txtCuentaIva.TabIndex = 2
        '
        'lbCuentaIva
        '
        Me.lbCuentaIva.AutoSize = True
        Me.lbCuentaIva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaIva.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaIva.Location = New System.Drawing.Point(12, 119)
        Me.lbCuentaIva.Name = "lbCuentaIva"
        Me.lbCuentaIva.Size = New System.Drawing.Size(84, 16)
        Me.lbCuentaIva.TabIndex = 4
        Me.lbCuentaIva.Text = "Cuenta IVA"
        '
        'txtIepsRetenciones
        '
        Me.txtIepsRetenciones.Location = New System.Drawing.Point(19, 312)
        Me.txtIepsRetenciones.Name = "txtIepsRetenciones"
        Me.txtIepsRetenciones.Size = New System.Drawing.Size(238, 20)
        Me.txtIepsRetenciones.TabIndex = 7
        '
        'lbCuentaIepsRetencion
        '
        Me.lbCuentaIepsRetencion.AutoSize = True
        Me.lbCuentaIepsRetencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaIepsRetencion.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaIepsRetencion.Location = New System.Drawing.Point(12, 325)
        Me.lbCuentaIepsRetencion.Name = "lbCuentaIepsRetencion"
        Me.lbCuentaIepsRetencion.Size = New System.Drawing.Size(168, 16)
        Me.lbCuentaIepsRetencion.TabIndex = 14
        Me.lbCuentaIepsRetencion.Text = "Cuenta IEPS Retencion"
        '
        'txtIsrRetenciones
        '
        Me.txtIsrRetenciones.Location = New System.Drawing.Point(19, 272)
        Me.txtIsrRetenciones.Name = "txtIsrRetenciones"
        Me.txtIsrRetenciones.Size = New System.Drawing.Size(238, 20)
        Me.txtIsrRetenciones.TabIndex = 6
        '
        'lbIsrRetencion
        '
        Me.lbIsrRetencion.AutoSize = True
        Me.lbIsrRetencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIsrRetencion.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbIsrRetencion.Location = New System.Drawing.Point(12, 285)
        Me.lbIsrRetencion.Name = "lbIsrRetencion"
        Me.lbIsrRetencion.Size = New System.Drawing.Size(159, 16)
        Me.lbIsrRetencion.TabIndex = 12
        Me.lbIsrRetencion.Text = "Cuenta ISR Retencion"
        '
        'txtIvaRetenciones
        '
        Me.txtIvaRetenciones.Location = New System.Drawing.Point(19, 228)
        Me.txtIvaRetenciones.Name = "txtIvaRetenciones"
        Me.txtIvaRetenciones.Size = New System.Drawing.Size(238, 20)
        Me.txtIvaRetenciones.TabIndex = 5
        '
        'lbCuentaIvaRetencion
        '
        Me.lbCuentaIvaRetencion.AutoSize = True
        Me.lbCuentaIvaRetencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaIvaRetencion.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaIvaRetencion.Location = New System.Drawing.Point(12, 241)
        Me.lbCuentaIvaRetencion.Name = "lbCuentaIvaRetencion"
        Me.lbCuentaIvaRetencion.Size = New System.Drawing.Size(158, 16)
        Me.lbCuentaIvaRetencion.TabIndex = 10
        Me.lbCuentaIvaRetencion.Text = "Cuenta IVA Retencion"
        '
        'txtCuentaIeps
        '
        Me.txtCuentaIeps.Location = New System.Drawing.Point(19, 188)
        Me.txtCuentaIeps.Name = "txtCuentaIeps"
        Me.txtCuentaIeps.Size = New System.Drawing.Size(238, 20)
        Me.txtCuentaIeps.TabIndex = 4
        '
        'lbCuentaIeps
        '
        Me.lbCuentaIeps.AutoSize = True
        Me.lbCuentaIeps.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaIeps.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbCuentaIeps.Location = New System.Drawing.Point(12, 201)
        Me.lbCuentaIeps.Name = "lbCuentaIeps"
        Me.lbCuentaIeps.Size = New System.Drawing.Size(94, 16)
        Me.lbCuentaIeps.TabIndex = 8
        Me.lbCuentaIeps.Text = "Cuenta IEPS"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Controls.Add(Me.txtCuentaImporte)
        Me.Panel1.Controls.Add(Me.txtIepsRetenciones)
        Me.Panel1.Controls.Add(Me.txtCuentaBanco)
        Me.Panel1.Controls.Add(Me.txtCuentaIva)
        Me.Panel1.Controls.Add(Me.txtIsrRetenciones)
        Me.Panel1.Controls.Add(Me.txtCuentaIsr)
        Me.Panel1.Controls.Add(Me.txtCuentaIeps)
        Me.Panel1.Controls.Add(Me.txtIvaRetenciones)
        Me.Panel1.Location = New System.Drawing.Point(186, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 352)
        Me.Panel1.TabIndex = 16
        '
        'frmNumCuentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(481, 381)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbCuentaIepsRetencion)
        Me.Controls.Add(Me.lbIsrRetencion)
        Me.Controls.Add(Me.lbCuentaIvaRetencion)
        Me.Controls.Add(Me.lbCuentaIeps)
        Me.Controls.Add(Me.lbCuentaIsr)
        Me.Controls.Add(Me.lbCuentaIva)
        Me.Controls.Add(Me.lbCuentaBanco)
        Me.Controls.Add(Me.lbCuentaImporte)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNumCuentas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Numero de Cuentas"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbCuentaImporte As Label
    Friend WithEvents txtCuentaImporte As TextBox
    Friend WithEvents txtCuentaBanco As TextBox
    Friend WithEvents lbCuentaBanco As Label
    Friend WithEvents txtCuentaIsr As TextBox
    Friend WithEvents lbCuentaIsr As Label
    Friend WithEvents txtCuentaIva As TextBox
    Friend WithEvents lbCuentaIva As Label
    Friend WithEvents txtIepsRetenciones As TextBox
    Friend WithEvents lbCuentaIepsRetencion As Label
    Friend WithEvents txtIsrRetenciones As TextBox
    Friend WithEvents lbIsrRetencion As Label
    Friend WithEvents txtIvaRetenciones As TextBox
    Friend WithEvents lbCuentaIvaRetencion As Label
    Friend WithEvents txtCuentaIeps As TextBox
    Friend WithEvents lbCuentaIeps As Label
    Friend WithEvents Panel1 As Panel
End Class
