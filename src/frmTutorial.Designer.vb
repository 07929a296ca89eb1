<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTutorial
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
        Me.txtPasos = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtPasos
        '
        Me.txtPasos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPasos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPasos.Location = New System.Drawing.Point(0, 0)
        Me.txtPasos.Multiline = True
        Me.txtPasos.Name = "txtPasos"
        Me.txtPasos.ReadOnly = True
        Me.txtPasos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPasos.Size = New System.Drawing.Size(560, 360)
        Me.txtPasos.TabIndex = 0
        '
        'frmTutorial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 360)
        Me.Controls.Add(Me.txtPasos)
        Me.Name = "frmTutorial"
        Me.Text = "Tutorial"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtPasos As TextBox
End Class
