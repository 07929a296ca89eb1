<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiXmlToTxt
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiXmlToTxt))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabInicio = New System.Windows.Forms.RibbonTab()
        Me.pnlArchivo = New System.Windows.Forms.RibbonPanel()
        Me.btnXmlToTxt = New System.Windows.Forms.RibbonButton()
        Me.btnAbrirXml = New System.Windows.Forms.RibbonButton()
        Me.btnAbrirPolizaCoi = New System.Windows.Forms.RibbonButton()
        Me.btnGenerarTxt = New System.Windows.Forms.RibbonButton()
        Me.btnGenerarXls = New System.Windows.Forms.RibbonButton()
        Me.pnlBorrador = New System.Windows.Forms.RibbonPanel()
        Me.btnGuardarBorrador = New System.Windows.Forms.RibbonButton()
        Me.btnAbrirBorrador = New System.Windows.Forms.RibbonButton()
        Me.pnlXmlPdf = New System.Windows.Forms.RibbonPanel()
        Me.btnAbrirXmlPdf = New System.Windows.Forms.RibbonButton()
        Me.btnConfiguracion = New System.Windows.Forms.RibbonButton()
        Me.rbnXml = New System.Windows.Forms.Ribbon()
        Me.btnSalir = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.tabHerramientas = New System.Windows.Forms.RibbonTab()
        Me.pnlNumCuentas = New System.Windows.Forms.RibbonPanel()
        Me.btnNumCuentas = New System.Windows.Forms.RibbonButton()
        Me.btnGuardarCuentas = New System.Windows.Forms.RibbonButton()
        Me.pnlReportes = New System.Windows.Forms.RibbonPanel()
        Me.btnFormaPagos = New System.Windows.Forms.RibbonButton()
        Me.pnlEdicion = New System.Windows.Forms.RibbonPanel()
        Me.btnAgregarFila = New System.Windows.Forms.RibbonButton()
        Me.btnSuma = New System.Windows.Forms.RibbonButton()
        Me.btnResta = New System.Windows.Forms.RibbonButton()
        Me.btnProducto = New System.Windows.Forms.RibbonButton()
        Me.btnDivision = New System.Windows.Forms.RibbonButton()
        Me.tabAyuda = New System.Windows.Forms.RibbonTab()
        Me.pnlSoporte = New System.Windows.Forms.RibbonPanel()
        Me.btnContacto = New System.Windows.Forms.RibbonButton()
        Me.btnRegistro = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton1 = New System.Windows.Forms.RibbonButton()
        Me.btnAcercaDe = New System.Windows.Forms.RibbonButton()
        Me.btnTutorial = New System.Windows.Forms.RibbonButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.bgwPolizaCoi = New System.ComponentModel.BackgroundWorker()
        Me.Divicion = New System.Windows.Forms.RibbonButton()
        Me.Producto = New System.Windows.Forms.RibbonButton()
        Me.Resta = New System.Windows.Forms.RibbonButton()
        Me.Suma = New System.Windows.Forms.RibbonButton()
        Me.bgWorkExcel = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'tabInicio
        '
        Me.tabInicio.Panels.Add(Me.pnlArchivo)
        Me.tabInicio.Panels.Add(Me.pnlBorrador)
        Me.tabInicio.Panels.Add(Me.pnlXmlPdf)
        Me.tabInicio.Text = "INICIO"
        '
        'pnlArchivo
        '
        Me.pnlArchivo.Items.Add(Me.btnXmlToTxt)
        Me.pnlArchivo.Items.Add(Me.btnAbrirXml)
        Me.pnlArchivo.Items.Add(Me.btnAbrirPolizaCoi)
        Me.pnlArchivo.Items.Add(Me.btnGenerarTxt)
        Me.pnlArchivo.Items.Add(Me.btnGenerarXls)
        Me.pnlArchivo.Text = "XML To TXT"
        '
        'btnXmlToTxt
        '
        Me.btnXmlToTxt.Enabled = False
        Me.btnXmlToTxt.Image = My.Resources.Resources.nuevos
        Me.btnXmlToTxt.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnXmlToTxt.SmallImage = My.Resources.Resources.nuevos16x16
        Me.btnXmlToTxt.Text = "XML To TXT"
        '
        'btnAbrirXml
        '
        Me.btnAbrirXml.Enabled = False
        Me.btnAbrirXml.Image = My.Resources.Resources.xml
        Me.btnAbrirXml.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnAbrirXml.SmallImage = My.Resources.Resources.xml16x16
        Me.btnAbrirXml.Text = "ABRIR XML"
        '
        'btnAbrirPolizaCoi
        '
        Me.btnAbrirPolizaCoi.Enabled = False
        Me.btnAbrirPolizaCoi.Image = My.Resources.Resources.coi
        Me.btnAbrirPolizaCoi.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnAbrirPolizaCoi.SmallImage = CType(resources.GetObject("btnAbrirPolizaCoi.SmallImage"), System.Drawing.Image)
        Me.btnAbrirPolizaCoi.Text = "ABRIR POLIZA COI"
        '
        'btnGenerarTxt
        '
        Me.btnGenerarTxt.Enabled = False
        Me.btnGenerarTxt.Image = My.Resources.Resources.txt
        Me.btnGenerarTxt.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnGenerarTxt.SmallImage = My.Resources.Resources.txt16x16
        Me.btnGenerarTxt.Text = "GENERAR TXT"
        '
        'btnGenerarXls
        '
        Me.btnGenerarXls.Enabled = False
        Me.btnGenerarXls.Image = My.Resources.Resources.xls
        Me.btnGenerarXls.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnGenerarXls.SmallImage = My.Resources.Resources.xls16x16
        Me.btnGenerarXls.Text = "GENERAR XLS"
        '
        'pnlBorrador
        '
        Me.pnlBorrador.Items.Add(Me.btnGuardarBorrador)
        Me.pnlBorrador.Items.Add(Me.btnAbrirBorrador)
        Me.pnlBorrador.Text = "BORRADOR"
        '
        'btnGuardarBorrador
        '
        Me.btnGuardarBorrador.Enabled = False
        Me.btnGuardarBorrador.Image = My.Resources.Resources.borrador
        Me.btnGuardarBorrador.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnGuardarBorrador.SmallImage = My.Resources.Resources.borrador16x16
        Me.btnGuardarBorrador.Text = "GUARDAR BORRADOR"
        '
        'btnAbrirBorrador
        '
        Me.btnAbrirBorrador.Enabled = False
        Me.btnAbrirBorrador.Image = My.Resources.Resources.abirBorradores
        Me.btnAbrirBorrador.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnAbrirBorrador.SmallImage = My.Resources.Resources.abirBorradores16x16
        Me.btnAbrirBorrador.Text = "ABRIR BORRADOR"
        '
        'pnlXmlPdf
        '
        Me.pnlXmlPdf.Items.Add(Me.btnAbrirXmlPdf)
        Me.pnlXmlPdf.Items.Add(Me.btnConfiguracion)
        Me.pnlXmlPdf.Text = "XML To PDF"
        '
        'btnAbrirXmlPdf
        '
        Me.btnAbrirXmlPdf.Enabled = False
        Me.btnAbrirXmlPdf.Image = My.Resources.Resources.pdfArchivo
        Me.btnAbrirXmlPdf.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnAbrirXmlPdf.SmallImage = My.Resources.Resources.pdfArchivo16x16
        Me.btnAbrirXmlPdf.Text = "XML 3.2 - 3.3 a PDFs"
        '
        'btnConfiguracion
        '
        Me.btnConfiguracion.Enabled = False
        Me.btnConfiguracion.Image = My.Resources.Resources.configuracion
        Me.btnConfiguracion.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnConfiguracion.SmallImage = My.Resources.Resources.configuracion16x16
        Me.btnConfiguracion.Text = "CONFIGURACION"
        '
        'rbnXml
        '
        Me.rbnXml.CaptionBarVisible = False
        Me.rbnXml.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbnXml.Location = New System.Drawing.Point(0, 0)
        Me.rbnXml.Minimized = False
        Me.rbnXml.Name = "rbnXml"
        '
        '
        '
        Me.rbnXml.OrbDropDown.BorderRoundness = 8
        Me.rbnXml.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.rbnXml.OrbDropDown.MenuItems.Add(Me.btnSalir)
        Me.rbnXml.OrbDropDown.Name = ""
        Me.rbnXml.OrbDropDown.Size = New System.Drawing.Size(527, 116)
        Me.rbnXml.OrbDropDown.TabIndex = 0
        Me.rbnXml.OrbImage = My.Resources.Resources.talvebex16x16
        Me.rbnXml.OrbStyle = System.Windows.Forms.RibbonOrbStyle.Office_2010
        Me.rbnXml.RibbonTabFont = New System.Drawing.Font("Trebuchet MS", 9.0!)
        Me.rbnXml.Size = New System.Drawing.Size(994, 150)
        Me.rbnXml.TabIndex = 1
        Me.rbnXml.Tabs.Add(Me.tabInicio)
        Me.rbnXml.Tabs.Add(Me.tabHerramientas)
        Me.rbnXml.Tabs.Add(Me.tabAyuda)
        Me.rbnXml.TabsMargin = New System.Windows.Forms.Padding(12, 2, 20, 0)
        Me.rbnXml.Text = "Ribbon1"
        Me.rbnXml.ThemeColor = System.Windows.Forms.RibbonTheme.Blue
        '
        'btnSalir
        '
        Me.btnSalir.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.btnSalir.Image = My.Resources.Resources.close
        Me.btnSalir.SmallImage = My.Resources.Resources.close
        Me.btnSalir.Text = "Salir"
        '
        'tabHerramientas
        '
        Me.tabHerramientas.Panels.Add(Me.pnlNumCuentas)
        Me.tabHerramientas.Panels.Add(Me.pnlReportes)
        Me.tabHerramientas.Panels.Add(Me.pnlEdicion)
        Me.tabHerramientas.Text = "HERRAMIENTAS"
        '
        'pnlNumCuentas
        '
        Me.pnlNumCuentas.Items.Add(Me.btnNumCuentas)
        Me.pnlNumCuentas.Items.Add(Me.btnGuardarCuentas)
        Me.pnlNumCuentas.Text = "CONFIGURAR"
        '
        'btnNumCuentas
        '
        Me.btnNumCuentas.Image = My.Resources.Resources.cuenta
        Me.btnNumCuentas.SmallImage = CType(resources.GetObject("btnNumCuentas.SmallImage"), System.Drawing.Image)
        Me.btnNumCuentas.Text = "Num Cuentas"
        '
        'btnGuardarCuentas
        '
        Me.btnGuardarCuentas.Enabled = False
        Me.btnGuardarCuentas.Image = My.Resources.Resources.save
        Me.btnGuardarCuentas.SmallImage = CType(resources.GetObject("btnGuardarCuentas.SmallImage"), System.Drawing.Image)
        Me.btnGuardarCuentas.Text = "Guardar Cuentas"
        '
        'pnlReportes
        '
        Me.pnlReportes.Items.Add(Me.btnFormaPagos)
        Me.pnlReportes.Text = "REPORTES"
        '
        'btnFormaPagos
        '
        Me.btnFormaPagos.Enabled = False
        Me.btnFormaPagos.Image = My.Resources.Resources.pago
        Me.btnFormaPagos.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnFormaPagos.SmallImage = CType(resources.GetObject("btnFormaPagos.SmallImage"), System.Drawing.Image)
        Me.btnFormaPagos.Text = "FORMA DE PAGO"
        '
        'pnlEdicion
        '
        Me.pnlEdicion.Items.Add(Me.btnAgregarFila)
        Me.pnlEdicion.Items.Add(Me.btnSuma)
        Me.pnlEdicion.Items.Add(Me.btnResta)
        Me.pnlEdicion.Items.Add(Me.btnProducto)
        Me.pnlEdicion.Items.Add(Me.btnDivision)
        Me.pnlEdicion.Text = "EDICION"
        '
        'btnAgregarFila
        '
        Me.btnAgregarFila.Enabled = False
        Me.btnAgregarFila.Image = My.Resources.Resources.add_row
        Me.btnAgregarFila.SmallImage = CType(resources.GetObject("btnAgregarFila.SmallImage"), System.Drawing.Image)
        Me.btnAgregarFila.Text = "AGREGAR FILA"
        '
        'btnSuma
        '
        Me.btnSuma.Enabled = False
        Me.btnSuma.Image = My.Resources.Resources.suma
        Me.btnSuma.MinimumSize = New System.Drawing.Size(80, 0)
        Me.btnSuma.SmallImage = CType(resources.GetObject("btnSuma.SmallImage"), System.Drawing.Image)
        Me.btnSuma.Text = "SUMA"
        '
        'btnResta
        '
        Me.btnResta.Enabled = False
        Me.btnResta.Image = My.Resources.Resources.resta
        Me.btnResta.MinimumSize = New System.Drawing.Size(80, 0)
        Me.btnResta.SmallImage = CType(resources.GetObject("btnResta.SmallImage"), System.Drawing.Image)
        Me.btnResta.Text = "RESTA"
        '
        'btnProducto
        '
        Me.btnProducto.Enabled = False
        Me.btnProducto.Image = My.Resources.Resources.producto
        Me.btnProducto.MinimumSize = New System.Drawing.Size(80, 0)
        Me.btnProducto.SmallImage = CType(resources.GetObject("btnProducto.SmallImage"), System.Drawing.Image)
        Me.btnProducto.Text = "PRODUCTO"
        '
        'btnDivision
        '
        Me.btnDivision.Enabled = False
        Me.btnDivision.Image = My.Resources.Resources.division
        Me.btnDivision.MinimumSize = New System.Drawing.Size(80, 0)
        Me.btnDivision.SmallImage = CType(resources.GetObject("btnDivision.SmallImage"), System.Drawing.Image)
        Me.btnDivision.Text = "DIVISION"
        '
        'tabAyuda
        '
        Me.tabAyuda.Panels.Add(Me.pnlSoporte)
        Me.tabAyuda.Text = "AYUDA"
        '
        'pnlSoporte
        '
        Me.pnlSoporte.Items.Add(Me.btnContacto)
        Me.pnlSoporte.Items.Add(Me.btnRegistro)
        Me.pnlSoporte.Items.Add(Me.btnAcercaDe)
        Me.pnlSoporte.Items.Add(Me.btnTutorial)
        Me.pnlSoporte.Text = "SOPORTE"
        '
        'btnContacto
        '
        Me.btnContacto.Image = My.Resources.Resources.contactar
        Me.btnContacto.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnContacto.SmallImage = My.Resources.Resources.contactar16x16
        Me.btnContacto.Text = "Contacto"
        '
        'btnRegistro
        '
        Me.btnRegistro.DropDownItems.Add(Me.RibbonButton1)
        Me.btnRegistro.Image = My.Resources.Resources.registro
        Me.btnRegistro.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnRegistro.SmallImage = CType(resources.GetObject("btnRegistro.SmallImage"), System.Drawing.Image)
        Me.btnRegistro.Text = "Registro"
        '
        'RibbonButton1
        '
        Me.RibbonButton1.Image = CType(resources.GetObject("RibbonButton1.Image"), System.Drawing.Image)
        Me.RibbonButton1.SmallImage = CType(resources.GetObject("RibbonButton1.SmallImage"), System.Drawing.Image)
        Me.RibbonButton1.Text = "RibbonButton1"
        '
        'btnAcercaDe
        '
        Me.btnAcercaDe.Image = My.Resources.Resources.talvebex32x32
        Me.btnAcercaDe.MinimumSize = New System.Drawing.Size(150, 0)
        Me.btnAcercaDe.SmallImage = CType(resources.GetObject("btnAcercaDe.SmallImage"), System.Drawing.Image)
        Me.btnAcercaDe.Text = "Acerca de..."
        '
        'btnTutorial
        '
        Me.btnTutorial.Image = My.Resources.Resources.tutorial
        Me.btnTutorial.MinimumSize = New System.Drawing.Size(100, 0)
        Me.btnTutorial.SmallImage = My.Resources.Resources.tutorial16x16
        Me.btnTutorial.Text = "Tutorial"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SaveFileDialog1
        '
        '
        'bgwPolizaCoi
        '
        Me.bgwPolizaCoi.WorkerReportsProgress = True
        Me.bgwPolizaCoi.WorkerSupportsCancellation = True
        '
        'Divicion
        '
        Me.Divicion.Image = CType(resources.GetObject("Divicion.Image"), System.Drawing.Image)
        Me.Divicion.SmallImage = CType(resources.GetObject("Divicion.SmallImage"), System.Drawing.Image)
        Me.Divicion.Value = "Divicion"
        '
        'Producto
        '
        Me.Producto.Image = CType(resources.GetObject("Producto.Image"), System.Drawing.Image)
        Me.Producto.SmallImage = CType(resources.GetObject("Producto.SmallImage"), System.Drawing.Image)
        Me.Producto.Value = "Producto"
        '
        'Resta
        '
        Me.Resta.Image = CType(resources.GetObject("Resta.Image"), System.Drawing.Image)
        Me.Resta.SmallImage = CType(resources.GetObject("Resta.SmallImage"), System.Drawing.Image)
        Me.Resta.Value = "Resta"
        '
        'Suma
        '
        Me.Suma.Image = CType(resources.GetObject("Suma.Image"), System.Drawing.Image)
        Me.Suma.SmallImage = CType(resources.GetObject("Suma.SmallImage"), System.Drawing.Image)
        Me.Suma.Value = "Suma"
        '
        'bgWorkExcel
        '
        '
        'mdiXmlToTxt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.BackgroundImage = My.Resources.Resources.talvebexNombre
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(994, 530)
        Me.Controls.Add(Me.rbnXml)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "mdiXmlToTxt"
        Me.Text = "Xml To Txt"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents rbnXml As System.Windows.Forms.Ribbon
    Friend WithEvents tabInicio As System.Windows.Forms.RibbonTab
    Friend WithEvents pnlArchivo As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnXmlToTxt As System.Windows.Forms.RibbonButton
    Friend WithEvents btnAbrirXml As System.Windows.Forms.RibbonButton
    Friend WithEvents btnGenerarTxt As System.Windows.Forms.RibbonButton
    Friend WithEvents btnSalir As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tabAyuda As System.Windows.Forms.RibbonTab
    Friend WithEvents pnlSoporte As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnContacto As System.Windows.Forms.RibbonButton
    Friend WithEvents btnRegistro As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonButton1 As System.Windows.Forms.RibbonButton
    Friend WithEvents btnAcercaDe As System.Windows.Forms.RibbonButton
    Friend WithEvents tabHerramientas As System.Windows.Forms.RibbonTab
    Friend WithEvents pnlNumCuentas As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnNumCuentas As System.Windows.Forms.RibbonButton
    Friend WithEvents btnGuardarCuentas As System.Windows.Forms.RibbonButton
    Friend WithEvents btnTutorial As System.Windows.Forms.RibbonButton
    Friend WithEvents btnGenerarXls As System.Windows.Forms.RibbonButton
    Friend WithEvents pnlBorrador As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnGuardarBorrador As System.Windows.Forms.RibbonButton
    Friend WithEvents btnAbrirBorrador As System.Windows.Forms.RibbonButton
    Friend WithEvents pnlXmlPdf As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnAbrirXmlPdf As System.Windows.Forms.RibbonButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnConfiguracion As System.Windows.Forms.RibbonButton
    Friend WithEvents pnlReportes As System.Windows.Forms.RibbonPanel
    Friend WithEvents btnFormaPagos As System.Windows.Forms.RibbonButton
    Friend WithEvents btnAbrirPolizaCoi As RibbonButton
    Friend WithEvents bgwPolizaCoi As ComponentModel.BackgroundWorker
    Friend WithEvents Divicion As RibbonButton
    Friend WithEvents Producto As RibbonButton
    Friend WithEvents Resta As RibbonButton
    Friend WithEvents Suma As RibbonButton
    Friend WithEvents pnlEdicion As RibbonPanel
    Friend WithEvents btnAgregarFila As RibbonButton
    Friend WithEvents btnSuma As RibbonButton
    Friend WithEvents btnResta As RibbonButton
    Friend WithEvents btnProducto As RibbonButton
    Friend WithEvents btnDivision As RibbonButton
    Friend WithEvents bgWorkExcel As ComponentModel.BackgroundWorker
End Class
