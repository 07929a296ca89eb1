<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcerca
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcerca))
        Me.lbLicencia = New System.Windows.Forms.Label()
        Me.lbVersion = New System.Windows.Forms.Label()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.ptrLogo = New System.Windows.Forms.PictureBox()
        Me.lbFiles = New System.Windows.Forms.Label()
        Me.btnActualizar = New System.Windows.Forms.Button()
        CType(Me.ptrLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbLicencia
        '
        Me.lbLicencia.AutoSize = True
        Me.lbLicencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLicencia.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbLicencia.Location = New System.Drawing.Point(1, 136)
        Me.lbLicencia.Name = "lbLicencia"
        Me.lbLicencia.Size = New System.Drawing.Size(70, 16)
        Me.lbLicencia.TabIndex = 10
        Me.lbLicencia.Text = "Licencia:"
        '
        'lbVersion
        '
        Me.lbVersion.AutoSize = True
        Me.lbVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVersion.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbVersion.Location = New System.Drawing.Point(0, 112)
        Me.lbVersion.Name = "lbVersion"
        Me.lbVersion.Size = New System.Drawing.Size(75, 24)
        Me.lbVersion.TabIndex = 8
        Me.lbVersion.Text = "Version"
        '
        'lbNombre
        '
        Me.lbNombre.AutoSize = True
        Me.lbNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNombre.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbNombre.Location = New System.Drawing.Point(200, 9)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(238, 24)
        Me.lbNombre.TabIndex = 7
        Me.lbNombre.Text = "TALVEBEX Tools / XML to TXT"
        '
        'ptrLogo
        '
        Me.ptrLogo.Image = Global.XmlToTxt.My.Resources.Resources.talvebexNombre
        Me.ptrLogo.Location = New System.Drawing.Point(4, 2)
        Me.ptrLogo.Name = "ptrLogo"
        Me.ptrLogo.Size = New System.Drawing.Size(334, 104)
        Me.ptrLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ptrLogo.TabIndex = 6
        Me.ptrLogo.TabStop = False
        '
        'lbFiles
        '
        Me.lbFiles.AutoSize = True
        Me.lbFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFiles.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lbFiles.Location = New System.Drawing.Point(355, 64)
        Me.lbFiles.Name = "lbFiles"
        Me.lbFiles.Size = New System.Drawing.Size(46, 16)
        Me.lbFiles.TabIndex = 11
        Me.lbFiles.Text = "Files:"
        '
        'btnActualizar
        '
        Me.btnActualizar.Location = New System.Drawing.Point(454, 62)
        Me.btnActualizar.Name = "btnActualizar"
        Me.btnActualizar.Size = New System.Drawing.Size(95, 20)
        Me.btnActualizar.TabIndex = 12
        Me.btnActualizar.Text = "Actualizar"
        Me.btnActualizar.UseVisualStyleBackColor = True
        '
        'frmAcerca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(552, 154)
        Me.Controls.Add(Me.btnActualizar)
        Me.Controls.Add(Me.lbFiles)
        Me.Controls.Add(Me.lbLicencia)
        Me.Controls.Add(Me.lbVersion)
        Me.Controls.Add(Me.lbNombre)
        Me.Controls.Add(Me.ptrLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(572, 197)
        Me.MinimumSize = New System.Drawing.Size(572, 197)
        Me.Name = "frmAcerca"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acerca de..."
        CType(Me.ptrLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbLicencia As Label
    Friend WithEvents lbVersion As Label
    Friend WithEvents lbNombre As Label
    Friend WithEvents ptrLogo As PictureBox
    Friend WithEvents lbFiles As Label
    Friend WithEvents btnActualizar As Button
End Class
