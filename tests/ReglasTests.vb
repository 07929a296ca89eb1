Imports System.IO
Imports System.Reflection

''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class ReglasTests
    Inherits Prueba

    ''' <summary>
    ''' The eight account settings. AjustarCuentas sets each one to its own name, so any account
    ''' cell or movement line shows which setting it came from.
    ''' </summary>
    Private Shared ReadOnly cuentas As String() = {"cuentaImporte", "cuentaBanco", "cuentaIva", "cuentaIsr", "cuentaIeps", "cuentaIvaRetencion", "cuentaIsrRetencion", "cuentaIepsRetencion"}

    ''' <summary>
    ''' Each key is written through Ajustar, which saves the config file and refreshes appSettings.
    ''' It is called before the program is started.
    ''' </summary>
    Private Sub AjustarCuentas()
        For Each clave In cuentas
            Ajustar(clave, clave)
        Next
    End Sub

    <Fact>
    Public Sub AbrirXml_SinTimbrarNoAgregaYElIlegibleQuedaEnErrorTxt()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        ' The unstamped XML raises exactly one message box and adds no row.
        Assert.Equal({"XML sin Timbrar, seleccione otro Archivo"}, AbrirXml(mdi, "sintimbre.xml"))
        Assert.Equal(0, ventana.dgvXml.RowCount)
        ' The file dialog gets one String holding two quoted paths, like a multi-file selection
        ' typed into the name box. The CFDI 3.2 adds the first row; coi.txt is not a CFDI and adds
        ' none.
        Clic(mdi.btnAbrirXml, """" & Path.Combine(Datos, "cfdi32.xml") & """ """ & Path.Combine(Datos, "coi.txt") & """")
        Assert.Equal(1, ventana.dgvXml.RowCount)
        ' error.txt lies under Carpeta because the base class points SystemDrive there. The failed
        ' file leaves three lines: today's date, its name without extension, and a line starting
        ' "Error:".
        Dim errores As String() = File.ReadAllLines(Path.Combine(Carpeta, "TALVEBEX_Tools", "Xml To Txt", "error.txt"))
        Assert.Equal({Format(Today, "dd-MM-yyyy"), "coi"}, errores.Take(2))
        Assert.StartsWith("Error:", errores(2))
        ' This copy of cfdi33.xml is relabelled as version 4.0. It is refused with its own
        ' message, and the grid stays at one row.
        File.WriteAllText(Path.Combine(Carpeta, "cfdi40.xml"), File.ReadAllText(Path.Combine(Datos, "cfdi33.xml")).Replace("Version=""3.3""", "Version=""4.0"""))
        Assert.Equal({"Version de XML no soportada, seleccione otro Archivo"}, Clic(mdi.btnAbrirXml, Path.Combine(Carpeta, "cfdi40.xml")))
        Assert.Equal(1, ventana.dgvXml.RowCount)
    End Sub

    <Fact>
    Public Sub AbrirXml_AsignaCuentasSoloALosImpuestosDelXml()
        AjustarCuentas()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi, 0, "Receptor")
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        ' Account columns start at 11 and alternate with amount columns. So k from 0 to 7 reads
        ' columns 11, 13, … 25, in the order bank, amount, IVA, ISR, IEPS and the three
        ' retentions.
        Dim cuentasDe = Function(fila As Integer) Enumerable.Range(0, 8).Select(Function(k) ventana.dgvXml.Rows(fila).Cells(11 + 2 * k).Value).ToArray()
        ' cfdi32 carries only IVA, so only the bank, amount and IVA accounts are filled. cfdi33
        ' also has an ISR retention, whose account lands in the seventh slot, column 23.
        Assert.Equal({"cuentaBanco", "cuentaImporte", "cuentaIva", Nothing, Nothing, Nothing, Nothing, Nothing}, cuentasDe(0))
        Assert.Equal({"cuentaBanco", "cuentaImporte", "cuentaIva", Nothing, Nothing, Nothing, "cuentaIsrRetencion", Nothing}, cuentasDe(1))
        ' With document type Receptor, column 28 holds the RFC AAA010101AAA and column 29 holds
        ' the type itself.
        Assert.Equal("AAA010101AAA", ventana.dgvXml.Rows(0).Cells(28).Value)
        Assert.Equal("Receptor", ventana.dgvXml.Rows(0).Cells(29).Value)
    End Sub

    <Fact>
    Public Sub XmlAPdf_Version32ConPlantillaYLogoYElSinTimbrarFalla()
        ' The template and logo are set before the click, so the PDF is expected to reflect them.
        Ajustar("plantilla", "ROJA")
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim logo As String = Carpeta & "\TALVEBEX_Tools\Xml To Txt\Logos\talvebexCfdi.jpg"
        Ajustar("rutalogo", logo)
        File.Copy(Path.Combine(Datos, "sintimbre.xml"), Path.Combine(Carpeta, "sintimbre.xml"))
        ' Inserts a 200.00 discount. It also replaces the concept with 70 characters (68 A's and
        ' BB) so that the concept must wrap.
        File.WriteAllText(Path.Combine(Carpeta, "cfdi32.xml"), File.ReadAllText(Path.Combine(Datos, "cfdi32.xml")).Replace("subTotal=", "descuento=""200.00"" subTotal=").Replace("Servicio de consultoria", New String("A"c, 68) & "BB"))
        ' Answers go in the order the windows open: OK for the first message box, the copied XML's
        ' path for the file dialog, No for the last question. Dialogos takes an answer only when
        ' the queue's head matches the window's kind, so this order matters.
        Dim mensajes As List(Of String) = Clic(mdi.btnAbrirXmlPdf, DialogResult.OK, Path.Combine(Carpeta, "cfdi32.xml"), DialogResult.No)
        Assert.Equal("Se generaron 1 PDFs correctamente en la ruta: " & Carpeta, mensajes.Last())
        Dim texto As String = TextoPdf(Path.Combine(Carpeta, "cfdi32.pdf"))
        Assert.Contains("Ver. del comprobante: 3.2", texto)
        ' 1160 is cfdi32's total, 1000 subtotal plus 160 IVA, written out in words.
        Assert.Contains("(MIL CIENTO SESENTA PESOS 00/100 M.N.)", texto)
        ' 20% fits IVA 160 over the subtotal less the inserted discount: 160 / (1000 − 200) =
        ' 0.20.
        Assert.Contains("(IVA 20%)", texto)
        ' The 70-character concept is split after 68 characters. The rest is drawn 10 units lower,
        ' at text-matrix y 540 and then 530.
        Assert.Matches("1 0 0 1 130 540 Tm\s*\(A{68}\)Tj\s*1 0 0 1 130 530 Tm\s*\(BB\)Tj", texto)
        ' The rg operator sets a PDF fill colour of red 0.498, green 0, blue 0, expected from the
        ' ROJA template.
        Assert.Contains("0.49804 0 0 rg", texto)
        ' Do paints an XObject in PDF page content, here the configured logo image.
        Assert.Matches(" Do\b", texto)
        mensajes = Clic(mdi.btnAbrirXmlPdf, DialogResult.OK, Path.Combine(Carpeta, "sintimbre.xml"), DialogResult.No)
        ' The unstamped file's error is the third message box of that click, and the closing count
        ' falls to 0.
        Assert.StartsWith("Error: Error al generar archivo PDF", mensajes(2))
        Assert.Equal("Se generaron 0 PDFs correctamente en la ruta: " & Carpeta, mensajes.Last())
    End Sub

    <Fact>
    Public Sub CreaHeaderYCreaMovtos_CamposDeAnchoFijoConElDelimitador()
        ' DELIMITADOR is a global that CreaHeader and CreaMovtos put after every fixed-width
        ' field, the last one included.
        DELIMITADOR = ","
        ' Fields in order: "P ", date 20170510, "1" right-aligned to 4, 7 right-aligned to 9, "1",
        ' 0 left-aligned to 10, the concept padded to 100, "1" right-aligned to 2, "0", "1", and
        ' the empty last argument as 36 spaces.
        Assert.Equal("P ,20170510,   1,        7,1,0         ," & "A 101 Servicio".PadRight(100) & ", 1,0,1," & Space(36) & ",",
                     CreaHeader(#5/10/2017#, "1", 7, "1", 0, "A 101 Servicio", "1", "0", "1", ""))
        ' With a space delimiter the movement line is: M1, account padded to 30, RFC to 20, side 1
        ' for TMovto.Abono, 1160.5 padded to 20, 0 to 10, 0.0 to 20, concept to 100, then 4 and 36
        ' blank columns.
        DELIMITADOR = " "
        Assert.Equal("M1 " & "102-01".PadRight(30) & " " & "BBB010101BBB".PadRight(20) & " 1 " & "1160.5".PadRight(20) & " " & "0".PadRight(10) & " " & "0.0".PadRight(20) & " " & "Concepto".PadRight(100) & " " & Space(4) & " " & Space(36) & " ",
                     CreaMovtos("102-01", TMovto.Abono, 1160.5, "BBB010101BBB", 0, 0.0, "Concepto", "", ""))
    End Sub

    ''' <summary>Account and side (0 cargo, 1 abono) of each movement that generarTxt writes for cfdi33.xml.</summary>
    Private Function Movimientos(tipoPoliza As Integer, tipoDoc As String, Optional ajuste As Action(Of DataGridViewRow) = Nothing) As Tuple(Of String(), List(Of String))
        AjustarCuentas()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi, tipoPoliza, tipoDoc)
        AbrirXml(mdi, "cfdi33.xml")
        ' Lets the caller blank a cell of the single row before the movements are written.
        If ajuste IsNot Nothing Then ajuste(ventana.dgvXml.Rows(0))
        licencia = "Prueba"
        ' ruta is the global output path that generarTxt writes. It is deleted first because one
        ' test calls this method several times within the same Carpeta.
        ruta = Path.Combine(Carpeta, "poliza.csv")
        File.Delete(ruta)
        ' Comma-separated, so each line splits into fields. The account is trimmed of its padding
        ' and field 3 is the side, giving pairs such as "cuentaBanco=0".
        DELIMITADOR = ","
        ' With no answers queued, every message box gets OK and its text is kept for the caller.
        Using dialogos As New Dialogos()
            generarTxt()
            Dim lineas = File.ReadAllLines(ruta).Where(Function(l) l.StartsWith("M1,")).Select(Function(l) l.Split(","c)(1).Trim() & "=" & l.Split(","c)(3))
            Return Tuple.Create(lineas.ToArray(), dialogos.Mensajes)
        End Using
    End Function

    <Fact>
    Public Sub GenerarTxt_LadoDeCadaImportePorTipoDePoliza()
        ' On an income-style policy, the ISR retention and bank go to cargo and the amount and IVA
        ' go to abono. The egress-style policy swaps every side and also the order of lines.
        Dim comoIngreso As String() = {"cuentaIsrRetencion=0", "cuentaBanco=0", "cuentaImporte=1", "cuentaIva=1"}
        Dim comoEgreso As String() = {"cuentaImporte=0", "cuentaIva=0", "cuentaIsrRetencion=1", "cuentaBanco=1"}
        Assert.Equal(comoIngreso, Movimientos(0, "Emisor").Item1)
        ' Closes every open form and restores the shipped settings, so the next call starts the
        ' program afresh. Carpeta is kept, which is why Movimientos deletes its output first.
        Dispose()
        Assert.Equal(comoEgreso, Movimientos(1, "Emisor").Item1)
        Dispose()
        ' Policy type 2 follows the document type: Emisor is written as income, Receptor as
        ' egress.
        Assert.Equal(comoIngreso, Movimientos(2, "Emisor").Item1)
        Dispose()
        Assert.Equal(comoEgreso, Movimientos(2, "Receptor").Item1)
    End Sub

    <Fact>
    Public Sub GenerarTxt_AvisaDeCuentaOTipoDeDocumentoFaltante()
        ' Without the bank account, only the ISR retention movement is written, and a single
        ' message asks for the account.
        Dim resultado = Movimientos(0, "Emisor", Sub(fila) fila.Cells(11).Value = Nothing)
        Assert.Equal({"cuentaIsrRetencion=0"}, resultado.Item1)
        Assert.Equal({"Agregar Numero de Cuenta de Banco"}, resultado.Item2)
        Dispose()
        ' Type 2 needs the document type in column 29. Without it no movement is written, and the
        ' first message reports the failure.
        resultado = Movimientos(2, "Emisor", Sub(fila) fila.Cells(29).Value = Nothing)
        Assert.Empty(resultado.Item1)
        Assert.StartsWith("No se pudo Generar Correctamente los Movimientos", resultado.Item2(0))
    End Sub

    <Fact>
    Public Sub GenerarTxt_RevisaFilesBalanceYNumeroDePoliza()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml", "cfdi33.xml")
        ' Right after start, files is "1", which is fewer than the two rows, so generation stops
        ' at this check.
        Assert.Equal({"No tienes suficientes FILES para generar tu TXT, Adquiere mas con tu Proveedor... Total de FILES Actuales: 1"}, Clic(mdi.btnGenerarTxt))
        files = "2"
        ' Row 2's IVA should be $312.00, which is 16% of 1950. $300.00 breaks the balance, and the
        ' message gives the 1-based row number.
        ventana.dgvXml.Rows(1).Cells(16).Value = "$300.00"
        Assert.Equal({"Error al hacer balance, Checa que los importes esten correctos en el renglon 2"}, Clic(mdi.btnGenerarTxt))
        ventana.dgvXml.Rows(1).Cells(16).Value = "$312.00"
        ' Each fault is cleared before the next one is set, and each click raises exactly one
        ' message. The row number here is also 1-based.
        ventana.dgvXml.Rows(0).Cells(2).Value = ""
        Assert.Equal({"Es necesario llenar el numeros de poliza, fila: 1"}, Clic(mdi.btnGenerarTxt))
        ' None of the refused attempts leaves a txt file in Carpeta.
        Assert.Empty(Directory.GetFiles(Carpeta, "*.txt"))
    End Sub

    <Fact>
    Public Sub Prueba_UnXmlALaVezYSinPolizaCoi()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        ' The licence is lowered after a registered start, so the buttons stay enabled and only
        ' the trial limits are tested.
        licencia = "Prueba"
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        AbrirXml(mdi, "cfdi32.xml")
        ' A second XML is refused while a row exists, and the open button stays disabled until
        ' that row is removed.
        Assert.Equal({"Registra El softwate para Agregar mas XML"}, AbrirXml(mdi, "cfdi33.xml"))
        Assert.Equal(1, ventana.dgvXml.RowCount)
        Assert.False(mdi.btnAbrirXml.Enabled)
        Assert.Equal({"Registra El softwate"}, Clic(mdi.btnAbrirPolizaCoi))
        ventana.dgvXml.Rows.RemoveAt(0)
        Assert.True(mdi.btnAbrirXml.Enabled)
    End Sub

    <Fact>
    Public Sub PrecioLetra_EscribeLaCantidadConCentavosTruncados()
        ' PrecioLetra is a non-public shared method of modXmlToPdf, so it is reached through
        ' reflection and invoked with a Decimal.
        Dim precioLetra As MethodInfo = GetType(mdiXmlToTxt).Assembly.GetType("XmlToTxt.modXmlToPdf").GetMethod("PrecioLetra", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim letra = Function(valor As Decimal) CStr(precioLetra.Invoke(Nothing, {valor}))
        Assert.Equal("CERO PESOS 50/100 M.N.", letra(0.5D))
        Assert.Equal("DIECISIETE PESOS 00/100 M.N.", letra(17D))
        ' 21 takes the short form VEINTIUN, both before PESOS and before MIL in 21000.
        Assert.Equal("VEINTIUN PESOS 00/100 M.N.", letra(21D))
        Assert.Equal("CUARENTA Y SIETE PESOS 00/100 M.N.", letra(47D))
        Assert.Equal("CIENTO QUINCE PESOS 00/100 M.N.", letra(115D))
        Assert.Equal("TRESCIENTOS PESOS 00/100 M.N.", letra(300D))
        Assert.Equal("NOVECIENTOS NOVENTA Y NUEVE PESOS 00/100 M.N.", letra(999D))
        ' Cents are cut, not rounded: 1234.567 gives 56/100, not 57/100.
        Assert.Equal("MIL DOSCIENTOS TREINTA Y CUATRO PESOS 56/100 M.N.", letra(1234.567D))
        Assert.Equal("VEINTIUN MIL PESOS 00/100 M.N.", letra(21000D))
        Assert.Equal("UN MILLON PESOS 00/100 M.N.", letra(1000000D))
    End Sub

    <Fact>
    Public Sub FormasDePago_EfectivoCriticoDesde2000()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi)
        ' Each pair is a total for column 12 and a payment form for column 31. Both "01" and
        ' "Efectivo" count as cash, and "04" counts as credit card.
        For Each pago In {({"$2,000.00", "01"}), ({"$1,999.99", "01"}), ({"$2,500.00", "Efectivo"}), ({"$10.00", "04"})}
            Dim fila As Integer = ventana.dgvXml.Rows.Add()
            ventana.dgvXml.Rows(fila).Cells(12).Value = pago(0)
            ventana.dgvXml.Rows(fila).Cells(31).Value = pago(1)
        Next
        Using New Dialogos()
            reporte_formaPagos()
        End Using
        ' Cash of 2000 or more is critical. $2,000.00 and $2,500.00 are critical, $1,999.99 is
        ' plain cash and the "04" row is card, giving 2, 1 and 1.
        Assert.Equal({2, 1, 1}, {contEfectivoCritico, contEfectivo, contTarjetaCredi})
        ' Critical sum 2000 + 2500 = 4500. All totals: 2000 + 1999.99 + 2500 + 10 = 6509.99,
        ' compared to 2 decimals.
        Assert.Equal(4500.0, douEfectivoCritico)
        Assert.Equal(6509.99, douTotalPagos, 2)
        ' Only the critical rows are painted OrangeRed; the others keep an empty back colour.
        Assert.Equal({Color.OrangeRed, Color.Empty, Color.OrangeRed, Color.Empty}, ventana.dgvXml.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.DefaultCellStyle.BackColor))
    End Sub

    <Fact>
    Public Sub Rejilla_ColumnasTipoDeDocumentoTeclasYNumeroDePoliza()
        Dim mdi As mdiXmlToTxt = IniciarRegistrado()
        Dim ventana As frmXmlToTxt = AbrirVentana(mdi, 1)
        Dim rejilla As DataGridView = ventana.dgvXml
        ' The bank column's header follows the policy type: index 1 gives Abono and index 0 gives
        ' Cargo. It changes the same way once rows exist.
        Assert.Equal("Cuenta Banco (Abono)", rejilla.Columns(11).HeaderText)
        ventana.cboTipoPoliza.SelectedIndex = 0
        Assert.Equal("Cuenta Banco (Cargo)", rejilla.Columns(11).HeaderText)
        AbrirXml(mdi, "cfdi32.xml")
        ventana.cboTipoPoliza.SelectedIndex = 1
        Assert.Equal("Cuenta Banco (Abono)", rejilla.Columns(11).HeaderText)
        ' Column 1 holds the policy type's index plus one: 2 for index 1 here, and 3 after
        ' switching to index 2.
        Assert.Equal({2, "AAA010101AAA"}, {rejilla.Rows(0).Cells(1).Value, rejilla.Rows(0).Cells(3).Value})
        ventana.cboTipoPoliza.SelectedIndex = 2
        Assert.Equal(32, rejilla.ColumnCount)
        Assert.Equal(3, rejilla.Rows(0).Cells(1).Value)
        ' Changing the document type rewrites column 28 of existing rows: Receptor gives
        ' AAA010101AAA, Emisor gives BBB010101BBB.
        ventana.cboTipoDoc.Text = "Receptor"
        Assert.Equal("AAA010101AAA", rejilla.Rows(0).Cells(28).Value)
        ventana.cboTipoDoc.Text = "Emisor"
        Assert.Equal("BBB010101BBB", rejilla.Rows(0).Cells(28).Value)
        ' Tab separates columns and CRLF separates rows. Pasted at cell (0,3), the text fills
        ' (0,3), (0,4) and (1,3) on a new second row.
        Clipboard.SetText("x1" & vbTab & "x2" & vbCrLf & "y1")
        rejilla.ClearSelection()
        rejilla.Rows(0).Cells(3).Selected = True
        Evento(rejilla, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal({"x1", "x2", "y1"}, {rejilla.Rows(0).Cells(3).Value, rejilla.Rows(0).Cells(4).Value, rejilla.Rows(1).Cells(3).Value})
        Clipboard.SetText("z1" & vbTab & "z2" & vbCrLf & "w1")
        ' The selection now holds (0,3) and (1,3). The paste still starts at row 0 and overwrites,
        ' without adding a third row.
        rejilla.Rows(1).Cells(3).Selected = True
        Evento(rejilla, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal({"z1", "z2", "w1"}, {rejilla.Rows(0).Cells(3).Value, rejilla.Rows(0).Cells(4).Value, rejilla.Rows(1).Cells(3).Value})
        Assert.Equal(2, rejilla.RowCount)
        ' An image on the clipboard carries no text, so Ctrl+V leaves the cells as they are.
        Clipboard.SetImage(New Bitmap(2, 2))
        Evento(rejilla, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal("z1", rejilla.Rows(0).Cells(3).Value)
        Evento(rejilla, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Null(rejilla.Rows(0).Cells(3).Value)
        ' Evento calls the protected OnKeyPress, so the form's handler sees the key. A letter
        ' comes back as Chr(0), while a digit is kept.
        Dim tecla As New KeyPressEventArgs("a"c)
        Evento(ventana.txtNumPoliza, "OnKeyPress", tecla)
        Assert.Equal(Chr(0), tecla.KeyChar)
        tecla = New KeyPressEventArgs("5"c)
        Evento(ventana.txtNumPoliza, "OnKeyPress", tecla)
        Assert.Equal("5"c, tecla.KeyChar)
    End Sub

    <Fact>
    Public Sub Registro_ActualizaElCorreoExistenteYRechazaClavesAjenas()
        Dim correo As String = CorreoNuevo()
        ' An existing row with the same email and 3 files, so registering must update it rather
        ' than add one.
        Sql("INSERT INTO registro_tools (NOMBRE, CORREO, TELEFONO, FILES) VALUES ('Antes', @p0, '1', 3)", correo)
        Dim mdi As mdiXmlToTxt = Iniciar()
        mdi.btnRegistro.PerformClick()
        Dim registro As frmRegistro = Formas.frmRegistro
        registro.txtNombre.Text = "Despues"
        registro.txtEmail.Text = correo
        registro.txtTelefono.Text = "5598765432"
        ' Answering Yes accepts the update. The name changes, FILES keeps 3, and the clave setting
        ' ends with the new name, phone and email.
        Assert.StartsWith("Ya Existe el Registro", Clic(registro.btnRegistro, DialogResult.Yes).Single())
        Assert.Equal("Despues", Sql("SELECT NOMBRE FROM registro_tools WHERE CORREO = @p0", correo))
        Assert.Equal(3, Sql("SELECT FILES FROM registro_tools WHERE CORREO = @p0", correo))
        Assert.EndsWith("/Despues/5598765432/" & correo, Configuration.ConfigurationManager.AppSettings("clave"))
        ' The key is refused, so licencia stays empty.
        registro.txtClave.Text = ClaveAjena()
        Assert.Equal({"Clave Incorrecta, Ingresa una Clave Valida"}, Clic(registro.btnActivar))
        Assert.Equal("", Configuration.ConfigurationManager.AppSettings("licencia"))
        ' With the clave setting emptied, Activar asks for the user's data instead of checking the
        ' key.
        Ajustar("clave", "")
        Assert.Equal({"Favor de Enviar tus Datos para recibir la Clave de Activacion"}, Clic(registro.btnActivar))
        Dim tecla As New KeyPressEventArgs("a"c)
        ' The phone box rejects letters the same way the policy number box does.
        Evento(registro.txtTelefono, "OnKeyPress", tecla)
        Assert.Equal(Chr(0), tecla.KeyChar)
    End Sub
End Class
