<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistro))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.lbTelefono = New System.Windows.Forms.Label()
        Me.lbLicencia = New System.Windows.Forms.Label()
        Me.txtClave = New System.Windows.Forms.TextBox()
        Me.lbClave = New System.Windows.Forms.Label()
        Me.btnActivar = New System.Windows.Forms.Button()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lbEmail = New System.Windows.Forms.Label()
        Me.lbCampos = New System.Windows.Forms.Label()
        Me.btnRegistro = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.talvebexSiglas
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 123)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lbNombre
        '
        Me.lbNombre.AutoSize = True
        Me.lbNombre.Location = New System.Drawing.Point(155, 15)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(98, 13)
        Me.lbNombre.TabIndex = 2
        Me.lbNombre.Text = "Nombre Completo *"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(260, 12)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(380, 20)
        Me.txtNombre.TabIndex = 0
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(260, 38)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(163, 20)
        Me.txtTelefono.TabIndex = 1
        '
        'lbTelefono
        '
        Me.lbTelefono.AutoSize = True
        Me.lbTelefono.Location = New System.Drawing.Point(155, 41)
        Me.lbTelefono.Name = "lbTelefono"
        Me.lbTelefono.Size = New System.Drawing.Size(53, 13)
        Me.lbTelefono.TabIndex = 4
        Me.lbTelefono.Text = "Telefono*"
        '
        'lbLicencia
        '
        Me.lbLicencia.AutoSize = True
        Me.lbLicencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLicencia.Location = New System.Drawing.Point(173, 125)
        Me.lbLicencia.Name = "lbLicencia"
        Me.lbLicencia.Size = New System.Drawing.Size(92, 25)
        Me.lbLicencia.TabIndex = 6
        Me.lbLicencia.Text = "Version"
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(12, 192)
        Me.txtClave.Multiline = True
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(628, 75)
        Me.txtClave.TabIndex = 4
        '
        'lbClave
        '
        Me.lbClave.AutoSize = True
        Me.lbClave.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClave.Location = New System.Drawing.Point(260, 165)
        Me.lbClave.Name = "lbClave"
        Me.lbClave.Size = New System.Drawing.Size(137, 24)
        Me.lbClave.TabIndex = 8
        Me.lbClave.Text = "Ingresa Clave"
        '
        'btnActivar
        '
        Me.btnActivar.Location = New System.Drawing.Point(565, 166)
        Me.btnActivar.Name = "btnActivar"
        Me.btnActivar.Size = New System.Drawing.Size(75, 23)
        Me.btnActivar.TabIndex = 5
        Me.btnActivar.Text = "Activar"
        Me.btnActivar.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(260, 69)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(286, 20)
        Me.txtEmail.TabIndex = 2
        '
        'lbEmail
        '
        Me.lbEmail.AutoSize = True
        Me.lbEmail.Location = New System.Drawing.Point(155, 72)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.Size = New System.Drawing.Size(101, 13)
        Me.lbEmail.TabIndex = 10
        Me.lbEmail.Text = "Correo Electronico *"
        '
        'lbCampos
        '
        Me.lbCampos.AutoSize = True
        Me.lbCampos.ForeColor = System.Drawing.Color.Maroon
        Me.lbCampos.Location = New System.Drawing.Point(261, 92)
        Me.lbCampos.Name = "lbCampos"
        Me.lbCampos.Size = New System.Drawing.Size(110, 13)
        Me.lbCampos.TabIndex = 11
        Me.lbCampos.Text = "Campos Obligatorios *"
        '
        'btnRegistro
        '
        Me.btnRegistro.Location = New System.Drawing.Point(565, 69)
        Me.btnRegistro.Name = "btnRegistro"
        Me.btnRegistro.Size = New System.Drawing.Size(75, 23)
        Me.btnRegistro.TabIndex = 12
        Me.btnRegistro.Text = "Registro"
        Me.btnRegistro.UseVisualStyleBackColor = True
        '
        'frmRegistro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(653, 279)
        Me.Controls.Add(Me.btnRegistro)
        Me.Controls.Add(Me.lbCampos)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lbEmail)
        Me.Controls.Add(Me.btnActivar)
        Me.Controls.Add(Me.lbClave)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.lbLicencia)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.lbTelefono)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.lbNombre)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(669, 318)
        Me.MinimumSize = New System.Drawing.Size(669, 318)
        Me.Name = "frmRegistro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lbNombre As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtTelefono As TextBox
    Friend WithEvents lbTelefono As Label
    Friend WithEvents lbLicencia As Label
    Friend WithEvents txtClave As TextBox
    Friend WithEvents lbClave As Label
    Friend WithEvents btnActivar As Button
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents lbEmail As Label
    Friend WithEvents lbCampos As Label
    Friend WithEvents btnRegistro As Button
End Class
