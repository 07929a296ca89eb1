<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracion))
        Me.cboPlantilla = New System.Windows.Forms.ComboBox()
        Me.lbPlantilla = New System.Windows.Forms.Label()
        Me.lbRutaLogo = New System.Windows.Forms.Label()
        Me.txtLogo = New System.Windows.Forms.TextBox()
        Me.btnExaminar = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.ptrLogo = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.ptrLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboPlantilla
        '
        Me.cboPlantilla.FormattingEnabled = True
        Me.cboPlantilla.Items.AddRange(New Object() {"AZUL", "VERDE", "ROJA", "AMARILLA"})
        Me.cboPlantilla.Location = New System.Drawing.Point(170, 12)
        Me.cboPlantilla.Name = "cboPlantilla"
        Me.cboPlantilla.Size = New System.Drawing.Size(235, 21)
        Me.cboPlantilla.TabIndex = 0
        '
        'lbPlantilla
        '
        Me.lbPlantilla.AutoSize = True
        Me.lbPlantilla.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPlantilla.ForeColor = System.Drawing.Color.White
        Me.lbPlantilla.Location = New System.Drawing.Point(12, 12)
        Me.lbPlantilla.Name = "lbPlantilla"
        Me.lbPlantilla.Size = New System.Drawing.Size(144, 20)
        Me.lbPlantilla.TabIndex = 1
        Me.lbPlantilla.Text = "Color de Plantilla"
        '
        'lbRutaLogo
        '
        Me.lbRutaLogo.AutoSize = True
        Me.lbRutaLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRutaLogo.ForeColor = System.Drawing.Color.White
        Me.lbRutaLogo.Location = New System.Drawing.Point(12, 47)
        Me.lbRutaLogo.Name = "lbRutaLogo"
        Me.lbRutaLogo.Size = New System.Drawing.Size(122, 20)
        Me.lbRutaLogo.TabIndex = 2
        Me.lbRutaLogo.Text = "Ruta del Logo"
        '
        'txtLogo
        '
        Me.txtLogo.Location = New System.Drawing.Point(12, 76)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.Size = New System.Drawing.Size(413, 20)
        Me.txtLogo.TabIndex = 3
        '
        'btnExaminar
        '
        Me.btnExaminar.BackColor = System.Drawing.Color.White
        Me.btnExaminar.Location = New System.Drawing.Point(431, 76)
        Me.btnExaminar.Name = "btnExaminar"
        Me.btnExaminar.Size = New System.Drawing.Size(131, 23)
        Me.btnExaminar.TabIndex = 4
        Me.btnExaminar.Text = "Examinar..."
        Me.btnExaminar.UseVisualStyleBackColor = False
        '
        'btnGuardar
        '
        Me.btnGuardar.BackColor = System.Drawing.Color.DarkTurquoise
        Me.btnGuardar.Location = New System.Drawing.Point(185, 117)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(188, 42)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = False
        '
        'ptrLogo
        '
        Me.ptrLogo.Image = Global.XmlToTxt.My.Resources.Resources.configuracion
        Me.ptrLogo.Location = New System.Drawing.Point(464, 6)
        Me.ptrLogo.Name = "ptrLogo"
        Me.ptrLogo.Size = New System.Drawing.Size(64, 64)
        Me.ptrLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ptrLogo.TabIndex = 6
        Me.ptrLogo.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ClientSize = New System.Drawing.Size(576, 171)
        Me.Controls.Add(Me.ptrLogo)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnExaminar)
        Me.Controls.Add(Me.txtLogo)
        Me.Controls.Add(Me.lbRutaLogo)
        Me.Controls.Add(Me.lbPlantilla)
        Me.Controls.Add(Me.cboPlantilla)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(592, 210)
        Me.MinimumSize = New System.Drawing.Size(592, 210)
        Me.Name = "frmConfiguracion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuracion De PDF"
        CType(Me.ptrLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboPlantilla As ComboBox
    Friend WithEvents lbPlantilla As Label
    Friend WithEvents lbRutaLogo As Label
    Friend WithEvents txtLogo As TextBox
    Friend WithEvents btnExaminar As Button
    Friend WithEvents btnGuardar As Button
    Friend WithEvents ptrLogo As PictureBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
