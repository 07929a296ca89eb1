Imports System.IO

''' <summary>One test for each job of the program, started where its user starts it.</summary>
Public Class TrabajosTests
    Inherits Prueba

    <Fact>
    Public Sub Inicio_CreaCarpetasYPideRegistro()
        ' Only the splash is shown. The loop pumps messages for up to 10 seconds until the main
        ' window becomes visible, while Dialogos answers message boxes.
        Dim splash As frmCargar = Formas.frmCargar
        Using dialogos As New Dialogos()
            splash.Show()
            Dim limite As Date = Now.AddSeconds(10)
            While Not Formas.mdiXmlToTxt.Visible AndAlso Now < limite
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            ' By then the splash is disposed, and the unregistered start has asked for
            ' registration.
            Assert.True(splash.IsDisposed)
            Assert.Contains("Para poder utilizar la aplicacion es necesario que la registres", dialogos.Mensajes)
        End Using
        ' The folders are created under Carpeta because the base class sets SystemDrive to it.
        Dim raiz As String = Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt")
        For Each nombre In {"XMLs", "TXTs", "Borradores", "PDFs", "Logos", "Reportes"}
            Assert.True(Directory.Exists(Path.Combine(raiz, nombre)), nombre)
        Next
        Assert.True(File.Exists(Path.Combine(Carpeta, "TALVEBEX_Tools", "talvebexFlash.swf")))
        Assert.True(File.Exists(Path.Combine(raiz, "reg.txt")))
        Assert.True(File.Exists(Path.Combine(raiz, "error.txt")))
        Assert.True(File.Exists(Path.Combine(raiz, "Logos", "talvebexCfdi.jpg")))
        ' An unregistered start leaves an empty licence, one file and a disabled XML to TXT
        ' button; IniciarRegistrado enables that button by hand.
        Assert.True(licencia = "")
        Assert.Equal("1", files)
        Assert.False(Formas.mdiXmlToTxt.btnXmlToTxt.Enabled)
    End Sub

    <Fact>
    Public Sub VentanaXmlToTxt_MuestraLaRejillaYHabilitaArchivo()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        ' The button opens frmXmlToTxt as an MDI child with 32 columns, and it enables the file
        ' buttons.
        mdi.btnXmlToTxt.PerformClick()
        Dim ventana As frmXmlToTxt = Formas.frmXmlToTxt
        Assert.Same(mdi, ventana.MdiParent)
        Assert.Equal(32, ventana.dgvXml.ColumnCount)
        Assert.True(mdi.btnAbrirXml.Enabled)
        Assert.True(mdi.btnGenerarTxt.Enabled)
        Assert.True(mdi.btnGuardarBorrador.Enabled)
    End Sub

    <Fact>
    Public Sub AbrirXml_DaUnRenglonPorXml()
        ' Only these two accounts are set, so only columns 11 and 15 are checked for accounts.
        Ajustar("cuentaBanco", "102-01")
        Ajustar("cuentaIva", "208-01")
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        Dim rejilla As DataGridView = ventana.dgvXml
        Assert.Equal(2, rejilla.RowCount)
        Dim fila As DataGridViewCellCollection = rejilla.Rows(0).Cells
        ' Row 0 comes from cfdi32: date, RFC at 3, UUID at 7, bank account at 11, total at 12,
        ' subtotal at 14, IVA account and amount at 15 and 16, payment form at 31.
        Assert.Equal("2017-05-10T10:00:00", fila(0).Value)
        Assert.Equal("AAA010101AAA", fila(3).Value)
        Assert.Equal("11111111-2222-3333-4444-555555555555", fila(7).Value)
        Assert.Equal("102-01", fila(11).Value)
        Assert.Equal("$1,160.00", fila(12).Value)
        Assert.Equal("$1,000.00", fila(14).Value)
        Assert.Equal("208-01", fila(15).Value)
        Assert.Equal("$160.00", fila(16).Value)
        Assert.Equal("EFECTIVO", fila(31).Value)
        fila = rejilla.Rows(1).Cells
        Assert.Equal("CCC010101CCC", fila(3).Value)
        ' Row 1 comes from cfdi33. Subtotal 2000 less discount 50 is 1950, IVA at 16% is 312, and
        ' the 10% ISR retention of 195 sits in column 24. Total: 1950 + 312 − 195 = 2067.
        Assert.Equal("$1,950.00", fila(14).Value)
        Assert.Equal("$312.00", fila(16).Value)
        Assert.Equal("$195.00", fila(24).Value)
        Assert.Equal("03", fila(31).Value)
    End Sub

    <Fact>
    Public Sub AbrirPolizaCoi_DaUnRenglonPorPoliza()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi, 1)
        ' A window for policy type 1; the COI file gives one row per policy.
        Clic(mdi.btnAbrirPolizaCoi, Path.Combine(Datos, "coi.txt"))
        Assert.Equal(1, ventana.dgvXml.RowCount)
        Dim fila As DataGridViewCellCollection = ventana.dgvXml.Rows(0).Cells
        Assert.Equal("01/02/2019", fila(0).Value)
        Assert.Equal("2", fila(1).Value)
        Assert.Equal("45", fila(2).Value)
        Assert.Equal("Proveedora del Norte", fila(4).Value)
        Assert.Equal("Papeleria de oficina", fila(10).Value)
        Assert.Equal("102-01-000", fila(11).Value)
        ' Amounts keep the text of the COI file, without the dollar format that XML rows get.
        Assert.Equal("1,160.00", fila(12).Value)
        Assert.Equal("601-01-000", fila(13).Value)
        Assert.Equal("1000", fila(14).Value)
        Assert.Equal("118-01-000", fila(15).Value)
        Assert.Equal("160.00", fila(16).Value)
    End Sub

    <Fact>
    Public Sub GenerarTxt_EscribePolizaYDescuentaFiles()
        Dim correo As String = CorreoNuevo()
        ' A database row with 10 files, reached through the correo setting.
        Sql("INSERT INTO registro_tools (NOMBRE, CORREO, FILES) VALUES ('Prueba', @p0, 10)", correo)
        Ajustar("correo", correo)
        For Each clave In {"cuentaBanco", "cuentaImporte", "cuentaIva", "cuentaIsrRetencion"}
            Ajustar(clave, clave)
        Next
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        Dim archivo As String = Path.Combine(Carpeta, "poliza.txt")
        ' The save dialog gets the output path. Ten files, less one per row, leaves 8.
        Dim mensajes As List(Of String) = Clic(mdi.btnGenerarTxt, archivo)
        Assert.Equal({"Files Restantes: 8"}, mensajes)
        Dim lineas As String() = File.ReadAllLines(archivo)
        ' One P header plus 7 M1 lines: 3 accounts for cfdi32 and 4 for cfdi33, which adds the ISR
        ' retention.
        Assert.Equal(8, lineas.Length)
        ' Same layout as CreaHeader, with a space delimiter.
        Assert.StartsWith("P  20170510    1         7 1 0", lineas(0))
        Assert.Equal(7, lineas.Count(Function(l) l.StartsWith("M1 ")))
        ' The first movement is cfdi32's bank account on the cargo side, 0, with its total.
        Assert.StartsWith("M1 cuentaBanco                    BBB010101BBB         0 1160.0", lineas(1))
        Assert.Equal(8, Sql("SELECT FILES FROM registro_tools WHERE CORREO = @p0", correo))
        Assert.False(mdi.btnGenerarTxt.Enabled)
        Assert.Equal({archivo}, EsperarAbiertos())
    End Sub

    <Fact>
    Public Sub GenerarXls_ExportaLaRejilla()
        ' Any earlier file of this name is deleted, so the assertions read this run's export.
        Dim hoja As String = Path.Combine(Path.GetTempPath(), "Poliza .csv")
        File.Delete(hoja)
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        Dim enCurso As New Threading.ManualResetEvent(False)
        ' An extra DoWork handler blocks the worker until enCurso is set, so the second click
        ' lands while the first export is still busy.
        AddHandler mdi.bgWorkExcel.DoWork, Sub() enCurso.WaitOne()
        Using New Dialogos()
            mdi.btnGenerarXls.PerformClick()
            Try
                mdi.btnGenerarXls.PerformClick()
            Finally
                ' Set in Finally, so the worker is released even if the second click throws and
                ' the wait below can end.
                enCurso.Set()
            End Try
            ' RunWorkerCompleted arrives through the UI thread's message loop, so the wait pumps
            ' messages for up to 20 seconds while IsBusy.
            Dim limite As Date = Now.AddSeconds(20)
            While mdi.bgWorkExcel.IsBusy AndAlso Now < limite
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
        Dim lineas As String() = File.ReadAllLines(hoja)
        ' A header line plus one line per grid row.
        Assert.Equal(3, lineas.Length)
        Assert.Equal(32, lineas(0).Split(","c).Length)
        Assert.StartsWith("""Fecha"",""Tipo Poliza"",""Numero Poliza""", lineas(0))
        Assert.Contains("""AAA010101AAA""", lineas(1))
        Assert.Contains("""CCC010101CCC""", lineas(2))
    End Sub

    <Fact>
    Public Sub GuardarBorrador_EscribeLaRejillaSeparadaPorPuntoYComa()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml")
        ' The draft's name is built from today's date, Ingresos for policy index 0, and the number
        ' 7 set by AbrirVentana.
        Assert.Equal({"Borrador generado exitosamente."}, Clic(mdi.btnGuardarBorrador))
        Dim borrador As String = Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "Borradores", Format(Today, "ddMMyyyy") & "_Borrador_PolizaIngresos7.txt")
        ' Semicolons separate the fields, so amounts such as "$1,160.00" keep their comma within
        ' one field. The single row gives 32 fields.
        Dim campos As String() = File.ReadAllLines(borrador).Single().Split(";"c)
        Assert.Equal(32, campos.Length)
        Assert.Equal("AAA010101AAA", campos(3))
        Assert.Equal("$1,160.00", campos(12))
        Assert.Equal("EFECTIVO", campos(31))
    End Sub

    <Fact>
    Public Sub AbrirBorrador_DevuelveLaRejilla()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi33.xml")
        ' Every cell value is captured before saving, to compare after the draft is read back into
        ' an emptied grid.
        Dim antes As Object() = ventana.dgvXml.Rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray()
        Clic(mdi.btnGuardarBorrador)
        ventana.dgvXml.Rows.Clear()
        Clic(mdi.btnAbrirBorrador, Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "Borradores", Format(Today, "ddMMyyyy") & "_Borrador_PolizaIngresos7.txt"))
        Assert.Equal(1, ventana.dgvXml.RowCount)
        Assert.Equal(antes, ventana.dgvXml.Rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray())
        ' cfdi33's total: 1950 + 312 − 195.
        Assert.Equal("$2,067.00", ventana.dgvXml.Rows(0).Cells(12).Value)
    End Sub

    <Fact>
    Public Sub XmlAPdf_EscribeUnPdfJuntoAlXml()
        Dim xml As String = Path.Combine(Carpeta, "cfdi33.xml")
        File.Copy(Path.Combine(Datos, "cfdi33.xml"), xml)
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Using codigo As New Bitmap(2, 2)
            codigo.Save(Path.Combine(Carpeta, "codigo.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Dim mensajes As List(Of String) = Clic(mdi.btnAbrirXmlPdf, DialogResult.OK, xml, DialogResult.No)
        Assert.Equal("Se generaron 1 PDFs correctamente en la ruta: " & Carpeta, mensajes.Last())
        Dim texto As String = TextoPdf(Path.Combine(Carpeta, "cfdi33.pdf"))
        ' cm sets the image matrix: an image drawn 92 by 92 at x 195, y 583.
        Assert.Contains("92 0 0 92 195 583 cm", texto)
        Assert.Contains("(DOS MIL SESENTA Y SIETE PESOS 00/100 M.N.)", texto)
        Assert.Contains("(RFC EMISOR: CCC010101CCC)", texto)
        Assert.Contains("Ver. del comprobante: 3.3", texto)
        ' IVA 312 over 1950 is 16%; the ISR retention 195 over 1950 is 10%.
        Assert.Contains("(IVA 16%)", texto)
        Assert.Contains("(ISR Ret 10%)", texto)
        Assert.Contains("(1.066666666-7777-8888-9999-0000000000002018-03-15T12:01:00SELLO3300001000000400000002)", texto)
        ' Turns the copy into a type P CFDI with zero subtotal and total and no discount. A PDF is
        ' still made, with IVA given as 0%.
        File.WriteAllText(xml, File.ReadAllText(xml).Replace("SubTotal=""2000.00"" Descuento=""50.00"" Total=""2067.00"" TipoDeComprobante=""I""", "SubTotal=""0"" Total=""0"" TipoDeComprobante=""P"""))
        mensajes = Clic(mdi.btnAbrirXmlPdf, DialogResult.OK, xml, DialogResult.No)
        Assert.Equal("Se generaron 1 PDFs correctamente en la ruta: " & Carpeta, mensajes.Last())
        Assert.Contains("(IVA 0%)", TextoPdf(Path.Combine(Carpeta, "cfdi33.pdf")))
    End Sub

    <Fact>
    Public Sub ConfiguracionPdf_GuardaPlantillaYLogo()
        Dim logo As String = Path.Combine(Carpeta, "logo.png")
        File.Copy(Path.Combine(Datos, "logo.png"), logo)
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        mdi.btnConfiguracion.PerformClick()
        Dim configuracion As frmConfiguracion = Formas.frmConfiguracion
        ' The shipped template is AZUL.
        Assert.Equal("AZUL", configuracion.cboPlantilla.Text)
        configuracion.cboPlantilla.Text = "VERDE"
        ' The file dialog gets the logo path. The program copies the file into its Logos folder
        ' and shows the copy's path.
        Clic(configuracion.btnExaminar, logo)
        Dim copia As String = Carpeta & "\TALVEBEX_Tools\Xml To Txt\Logos\logo.png"
        Assert.Equal(copia, configuracion.txtLogo.Text)
        Assert.True(File.Exists(copia))
        ' Saving persists both values, so a reopened window shows the new template and logo.
        Assert.Equal({"Tu Configuracion fue Guardada"}, Clic(configuracion.btnGuardar))
        configuracion.Close()
        mdi.btnConfiguracion.PerformClick()
        Assert.Equal("VERDE", Formas.frmConfiguracion.cboPlantilla.Text)
        Assert.Equal(copia, Formas.frmConfiguracion.txtLogo.Text)
    End Sub

    <Fact>
    Public Sub NumCuentas_GuardaYCargaLasCuentas()
        ' This window needs no registration.
        Dim mdi As mdiXmlToTxt = Iniciar()
        mdi.btnNumCuentas.PerformClick()
        Dim cajasDe = Function(f As frmNumCuentas) New TextBox() {f.txtCuentaImporte, f.txtCuentaBanco, f.txtCuentaIva, f.txtCuentaIsr, f.txtCuentaIeps, f.txtIvaRetenciones, f.txtIsrRetenciones, f.txtIepsRetenciones}
        Dim cuentas As frmNumCuentas = Formas.frmNumCuentas
        Dim cajas As TextBox() = cajasDe(cuentas)
        For k As Integer = 0 To cajas.Length - 1
            ' The boxes get "100" to "107" in the order of cajasDe, the last being the IEPS
            ' retention.
            cajas(k).Text = "10" & k
        Next
        Assert.Equal({"Se Guardaron las Cuentas Correctamente"}, Clic(mdi.btnGuardarCuentas))
        cuentas.Close()
        ' After the window is closed, the save button is disabled.
        Assert.False(mdi.btnGuardarCuentas.Enabled)
        mdi.btnNumCuentas.PerformClick()
        Assert.Equal({"100", "101", "102", "103", "104", "105", "106", "107"}, cajasDe(Formas.frmNumCuentas).Select(Function(c) c.Text))
        Assert.Equal("107", Configuration.ConfigurationManager.AppSettings("cuentaIepsRetencion"))
    End Sub

    <Fact>
    Public Sub FormaDePago_ResumeYEscribeElReporte()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        ' One message box sums by payment form: 1160 cash plus 2067 transfer is 3227.
        Dim mensajes As List(Of String) = Clic(mdi.btnFormaPagos)
        Assert.Contains("1 XML (Efectivo) con un Total: $1,160.00", mensajes.Single())
        Assert.Contains("1 XML (Transferencia elect.) con un Total: $2,067.00", mensajes.Single())
        Assert.Contains("Total: $3,227.00", mensajes.Single())
        ' The report is a single PDF in Reportes that holds two images (two Do operators) and is
        ' handed to xdg-open.
        Dim reporte As String = Directory.GetFiles(Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "Reportes"), "*.pdf").Single()
        Dim texto As String = TextoPdf(reporte)
        Assert.Contains("(Tabla de Reporte)", texto)
        Assert.Contains("($3,227.00)", texto)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(texto, " Do\b").Count)
        Assert.Equal({reporte}, EsperarAbiertos())
    End Sub

    <Fact>
    Public Sub Edicion_AgregaFilaYCalcula()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        ' A new row starts with today's date in dd/MM/yyyy.
        Clic(mdi.btnAgregarFila)
        Assert.Equal(Format(Today, "dd/MM/yyyy"), ventana.dgvXml.Rows(0).Cells(0).Value)
        ventana.dgvXml.CurrentCell = ventana.dgvXml.Rows(0).Cells(14)
        ' The cell is made current and clicked, so the calculator buttons write into column 14 of
        ' row 0.
        Evento(ventana.dgvXml, "OnCellClick", New DataGridViewCellEventArgs(14, 0))
        ' Each operation opens two input boxes, answered in order: 2.5 + 3 = 5.5, then 10 − 4 = 6.
        Clic(mdi.btnSuma, "2.5", "3")
        Assert.Equal(5.5D, ventana.dgvXml.CurrentCell.Value)
        Clic(mdi.btnResta, "10", "4")
        Assert.Equal(6D, ventana.dgvXml.CurrentCell.Value)
        Clic(mdi.btnProducto, "2", "3.333")
        ' 2 × 3.333 = 6.666, which is rounded to 6.67, unlike the truncated cents of PrecioLetra.
        Assert.Equal(6.67D, ventana.dgvXml.CurrentCell.Value)
        Clic(mdi.btnDivision, "10", "4")
        Assert.Equal(2.5D, ventana.dgvXml.CurrentCell.Value)
    End Sub

    <Fact>
    Public Sub Rejilla_ColoreaElBalanceDelRenglon()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        ' A header click on the empty grid; Mono raises no CellClick for headers, Windows does.
        GetType(frmXmlToTxt).GetMethod("dgvXml_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ventana, {ventana.dgvXml, New DataGridViewCellEventArgs(3, -1)})
        AbrirXml(mdi, "cfdi32.xml")
        ' Clicking a row checks its balance. cfdi32's 1000 + 160 equals its 1160 total, so the
        ' total box turns LimeGreen.
        Evento(ventana.dgvXml, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
        Assert.Equal(Color.LimeGreen, ventana.txtTotal.BackColor)
        ' IVA 150 gives 1150 against 1160, so the box turns red.
        ventana.dgvXml.Rows(0).Cells(16).Value = "$150.00"
        Evento(ventana.dgvXml, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
        Assert.Equal(Color.Red, ventana.txtTotal.BackColor)
        ventana.dgvXml.Rows(0).Cells(16).Value = "$160.00"
        ' Column 18 is emptied through the editing control, as a user would. The empty amount must
        ' count as zero, so the balance is green again.
        ventana.dgvXml.Rows(0).Cells(18).Value = "$0.00"
        ventana.dgvXml.CurrentCell = ventana.dgvXml.Rows(0).Cells(18)
        ventana.dgvXml.BeginEdit(True)
        ventana.dgvXml.EditingControl.Text = ""
        ventana.dgvXml.EndEdit()
        Evento(ventana.dgvXml, "OnCellClick", New DataGridViewCellEventArgs(18, 0))
        Assert.Equal(Color.LimeGreen, ventana.txtTotal.BackColor)
    End Sub

    <Fact>
    Public Sub Registro_GuardaElUsuario()
        Dim correo As String = CorreoNuevo()
        Dim mdi As mdiXmlToTxt = Iniciar()
        mdi.btnRegistro.PerformClick()
        Dim registro As frmRegistro = Formas.frmRegistro
        registro.txtNombre.Text = "Ana Lopez"
        registro.txtEmail.Text = correo
        registro.txtTelefono.Text = "5512345678"
        ' The confirmation box is answered Yes, and a second box reports the saved record.
        Assert.Equal({"Guardar Cuenta en Sistema", "Registro Guardado"}, Clic(registro.btnRegistro, DialogResult.Yes))
        Assert.Equal("Ana Lopez", Sql("SELECT NOMBRE FROM registro_tools WHERE CORREO = @p0", correo))
        Assert.Equal("5512345678", Sql("SELECT TELEFONO FROM registro_tools WHERE CORREO = @p0", correo))
        ' The clave setting joins the Windows user name, name, phone and email with slashes.
        ' reg.txt holds this value and the email.
        Dim datos As String = Security.Principal.WindowsIdentity.GetCurrent.Name & "/Ana Lopez/5512345678/" & correo
        Assert.Equal(datos, Configuration.ConfigurationManager.AppSettings("clave"))
        Assert.Equal({datos, correo}, File.ReadAllLines(Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "reg.txt")))
    End Sub

    <Fact>
    Public Sub Reactivacion_RevisaLaClaveDeRegTxt()
        Dim datos As String = "equipo/Ana/55/ana@prueba.example"
        Ajustar("clave", datos)
        Formas.frmCargar.Show()
        Formas.frmCargar.Close()
        ' Written after the splash has run. The main window then checks the key in reg.txt's third
        ' line against the data in the clave setting.
        File.WriteAllLines(Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "reg.txt"), {datos, "ana@prueba.example", ClaveAjena()})
        Using dialogos As New Dialogos()
            Formas.mdiXmlToTxt.Show()
            Assert.Equal({"Clave Incorrecta, Ingresa una Clave Valida"}, dialogos.Mensajes)
        End Using
        ' The refused key leaves licencia empty.
        Assert.Equal("", Configuration.ConfigurationManager.AppSettings("licencia"))
    End Sub

    <Fact>
    Public Sub AcercaDe_MuestraLicenciaYFiles()
        Dim correo As String = CorreoNuevo()
        Dim mdi As mdiXmlToTxt = Iniciar()
        Dim etiquetas As New List(Of String)
        ' The About window is modal, so Dialogos runs this action on it. The action reads the
        ' labels, adds a database row with 5 files, points correo at it and refreshes; then
        ' Dialogos closes the window.
        Clic(mdi.btnAcercaDe, New Action(Of Form)(
            Sub(ventana)
                Dim acerca As frmAcerca = ventana
                etiquetas.Add(acerca.lbLicencia.Text)
                etiquetas.Add(acerca.lbFiles.Text)
                Sql("INSERT INTO registro_tools (NOMBRE, CORREO, FILES) VALUES ('Prueba', @p0, 5)", correo)
                Ajustar("correo", correo)
                acerca.btnActualizar.PerformClick()
                etiquetas.Add(acerca.lbFiles.Text)
            End Sub))
        ' An unregistered start shows an empty licence and 1 file; the refresh reads 5 from the
        ' database.
        Assert.Equal({"Licencia:", "Files: 1", "Files: 5"}, etiquetas)
    End Sub

    <Fact>
    Public Sub Contacto_MuestraElSoporte()
        Dim mensajes As List(Of String) = Clic(Iniciar().btnContacto)
        ' The support text's lines are separated by vbCr.
        Assert.StartsWith("Soporte en" & vbCr & "soporte@empresa.example", mensajes.Single())
    End Sub

    <Fact>
    Public Sub Tutorial_SeAbreDentroDeLaVentanaPrincipal()
        Dim mdi As mdiXmlToTxt = Iniciar()
        mdi.btnTutorial.PerformClick()
        Dim tutorial As frmTutorial = Formas.frmTutorial
        ' The tutorial opens as an MDI child, and closing it leaves the main window shown.
        Assert.Same(mdi, tutorial.MdiParent)
        Assert.True(tutorial.Visible)
        Assert.Equal("Tutorial", tutorial.Text)
        Assert.Contains("Num Cuentas", tutorial.txtPasos.Text)
        tutorial.Close()
        Assert.True(mdi.Visible)
    End Sub

    <Fact>
    Public Sub Salir_TerminaElPrograma()
        Dim mdi As mdiXmlToTxt = Iniciar()
        ' Salir is an item of the ribbon's orb menu. After its click and one message pump, the
        ' main window is no longer visible.
        Assert.Contains(mdi.btnSalir, mdi.rbnXml.OrbDropDown.MenuItems.Cast(Of ToolStripItem)())
        mdi.btnSalir.PerformClick()
        Application.DoEvents()
        Assert.False(mdi.Visible)
    End Sub
End Class
