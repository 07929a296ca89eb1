<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXmlToTxt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmXmlToTxt))
        Me.dgvXml = New System.Windows.Forms.DataGridView()
        Me.cboTipoPoliza = New System.Windows.Forms.ComboBox()
        Me.lbTipoPoliza = New System.Windows.Forms.Label()
        Me.lbNumPoliza = New System.Windows.Forms.Label()
        Me.txtNumPoliza = New System.Windows.Forms.TextBox()
        Me.lbPolizaImpresa = New System.Windows.Forms.Label()
        Me.cboPolizaImpresa = New System.Windows.Forms.ComboBox()
        Me.lbAjustePoliza = New System.Windows.Forms.Label()
        Me.cboPolizaAjuste = New System.Windows.Forms.ComboBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.lbTipoDocumento = New System.Windows.Forms.Label()
        Me.cboTipoDoc = New System.Windows.Forms.ComboBox()
        CType(Me.dgvXml, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvXml
        '
        Me.dgvXml.AllowUserToAddRows = False
        Me.dgvXml.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvXml.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvXml.BackgroundColor = System.Drawing.Color.LightSlateGray
        Me.dgvXml.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvXml.Location = New System.Drawing.Point(12, 67)
        Me.dgvXml.Name = "dgvXml"
        Me.dgvXml.Size = New System.Drawing.Size(911, 408)
        Me.dgvXml.TabIndex = 0
        '
        'cboTipoPoliza
        '
        Me.cboTipoPoliza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoPoliza.FormattingEnabled = True
        Me.cboTipoPoliza.Items.AddRange(New Object() {"Ingresos", "Egresos", "Diario", "Orden", "Estadistica"})
        Me.cboTipoPoliza.Location = New System.Drawing.Point(105, 8)
        Me.cboTipoPoliza.Name = "cboTipoPoliza"
        Me.cboTipoPoliza.Size = New System.Drawing.Size(101, 21)
        Me.cboTipoPoliza.TabIndex = 0
        '
        'lbTipoPoliza
        '
        Me.lbTipoPoliza.AutoSize = True
        Me.lbTipoPoliza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoPoliza.ForeColor = System.Drawing.Color.White
        Me.lbTipoPoliza.Location = New System.Drawing.Point(4, 9)
        Me.lbTipoPoliza.Name = "lbTipoPoliza"
        Me.lbTipoPoliza.Size = New System.Drawing.Size(99, 15)
        Me.lbTipoPoliza.TabIndex = 2
        Me.lbTipoPoliza.Text = "Tipo de Poliza"
        '
        'lbNumPoliza
        '
        Me.lbNumPoliza.AutoSize = True
        Me.lbNumPoliza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumPoliza.ForeColor = System.Drawing.Color.White
        Me.lbNumPoliza.Location = New System.Drawing.Point(10, 42)
        Me.lbNumPoliza.Name = "lbNumPoliza"
        Me.lbNumPoliza.Size = New System.Drawing.Size(93, 15)
        Me.lbNumPoliza.TabIndex = 3
        Me.lbNumPoliza.Text = "No. de Poliza"
        '
        'txtNumPoliza
        '
        Me.txtNumPoliza.Location = New System.Drawing.Point(105, 41)
        Me.txtNumPoliza.MaxLength = 9
        Me.txtNumPoliza.Name = "txtNumPoliza"
        Me.txtNumPoliza.Size = New System.Drawing.Size(101, 20)
        Me.txtNumPoliza.TabIndex = 1
        '
        'lbPolizaImpresa
        '
        Me.lbPolizaImpresa.AutoSize = True
        Me.lbPolizaImpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPolizaImpresa.ForeColor = System.Drawing.Color.White
        Me.lbPolizaImpresa.Location = New System.Drawing.Point(479, 11)
        Me.lbPolizaImpresa.Name = "lbPolizaImpresa"
        Me.lbPolizaImpresa.Size = New System.Drawing.Size(103, 15)
        Me.lbPolizaImpresa.TabIndex = 6
        Me.lbPolizaImpresa.Text = "Poliza Impresa"
        '
        'cboPolizaImpresa
        '
        Me.cboPolizaImpresa.FormattingEnabled = True
        Me.cboPolizaImpresa.Items.AddRange(New Object() {"No", "Si"})
        Me.cboPolizaImpresa.Location = New System.Drawing.Point(584, 10)
        Me.cboPolizaImpresa.Name = "cboPolizaImpresa"
        Me.cboPolizaImpresa.Size = New System.Drawing.Size(52, 21)
        Me.cboPolizaImpresa.TabIndex = 3
        '
        'lbAjustePoliza
        '
        Me.lbAjustePoliza.AutoSize = True
        Me.lbAjustePoliza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAjustePoliza.ForeColor = System.Drawing.Color.White
        Me.lbAjustePoliza.Location = New System.Drawing.Point(651, 13)
        Me.lbAjustePoliza.Name = "lbAjustePoliza"
        Me.lbAjustePoliza.Size = New System.Drawing.Size(110, 15)
        Me.lbAjustePoliza.TabIndex = 8
        Me.lbAjustePoliza.Text = "Ajuste de Poliza"
        '
        'cboPolizaAjuste
        '
        Me.cboPolizaAjuste.FormattingEnabled = True
        Me.cboPolizaAjuste.Items.AddRange(New Object() {"No", "Si"})
        Me.cboPolizaAjuste.Location = New System.Drawing.Point(765, 11)
        Me.cboPolizaAjuste.Name = "cboPolizaAjuste"
        Me.cboPolizaAjuste.Size = New System.Drawing.Size(61, 21)
        Me.cboPolizaAjuste.TabIndex = 4
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.Color.White
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(843, 8)
        Me.txtTotal.Multiline = True
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(80, 54)
        Me.txtTotal.TabIndex = 9
        Me.txtTotal.Text = "Balance"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'lbTipoDocumento
        '
        Me.lbTipoDocumento.AutoSize = True
        Me.lbTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoDocumento.ForeColor = System.Drawing.Color.White
        Me.lbTipoDocumento.Location = New System.Drawing.Point(224, 11)
        Me.lbTipoDocumento.Name = "lbTipoDocumento"
        Me.lbTipoDocumento.Size = New System.Drawing.Size(132, 15)
        Me.lbTipoDocumento.TabIndex = 11
        Me.lbTipoDocumento.Text = "Tipo de Documento"
        '
        'cboTipoDoc
        '
        Me.cboTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDoc.FormattingEnabled = True
        Me.cboTipoDoc.Items.AddRange(New Object() {"Emisor", "Receptor"})
        Me.cboTipoDoc.Location = New System.Drawing.Point(358, 9)
        Me.cboTipoDoc.Name = "cboTipoDoc"
        Me.cboTipoDoc.Size = New System.Drawing.Size(101, 21)
        Me.cboTipoDoc.TabIndex = 2
        '
        'frmXmlToTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(935, 487)
        Me.Controls.Add(Me.lbTipoDocumento)
        Me.Controls.Add(Me.cboTipoDoc)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lbAjustePoliza)
        Me.Controls.Add(Me.cboPolizaAjuste)
        Me.Controls.Add(Me.lbPolizaImpresa)
        Me.Controls.Add(Me.cboPolizaImpresa)
        Me.Controls.Add(Me.txtNumPoliza)
        Me.Controls.Add(Me.lbNumPoliza)
        Me.Controls.Add(Me.lbTipoPoliza)
        Me.Controls.Add(Me.cboTipoPoliza)
        Me.Controls.Add(Me.dgvXml)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmXmlToTxt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Xml To Txt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgvXml, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvXml As System.Windows.Forms.DataGridView
    Friend WithEvents cboTipoPoliza As System.Windows.Forms.ComboBox
    Friend WithEvents lbTipoPoliza As System.Windows.Forms.Label
    Friend WithEvents lbNumPoliza As System.Windows.Forms.Label
    Friend WithEvents txtNumPoliza As System.Windows.Forms.TextBox
    Friend WithEvents lbPolizaImpresa As System.Windows.Forms.Label
    Friend WithEvents cboPolizaImpresa As System.Windows.Forms.ComboBox
    Friend WithEvents lbAjustePoliza As System.Windows.Forms.Label
    Friend WithEvents cboPolizaAjuste As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents lbTipoDocumento As System.Windows.Forms.Label
    Friend WithEvents cboTipoDoc As System.Windows.Forms.ComboBox
End Class
