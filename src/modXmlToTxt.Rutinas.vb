Imports System.IO
Imports System.Environment
Imports System.Text
Imports System.Math
Imports System.Xml
Imports System.Security.Principal
Imports System.Runtime.InteropServices.Marshal
Imports MySql.Data.MySqlClient
Imports Application = Microsoft.Office.Interop.Excel.Application
Imports Excel = Microsoft.Office.Interop.Excel
Imports iTextSharp.text
Imports iTextSharp.text.Document
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.PdfPTable
Imports iTextSharp.text.pdf.PdfPCell
Imports System.Configuration
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Imaging

Partial Module modXmlToTxt
    ''' <summary>
    ''' Shared working storage. arrayDatos holds one policy under construction, with these slots: 0
    ''' record type, 1 date, 2 policy type, 3 number, 4 class, 5 journal, 6 description, 7 origin, 8
    ''' printed, 9 adjustment, 10 UUID, 11 subtotal less discount, 12–14 transferred IVA/ISR/IEPS,
    ''' 15–17 withheld IVA/ISR/IEPS, 18 voucher type, 19 total, 20 counterpart RFC, 21 discount. A
    ''' bound of 30 gives 31 slots. ruta is reused: it is the input file during extraction and the
    ''' output file in generarTxt.
    ''' </summary>
    Public ruta,
        NomArchivo,
        arrayDatos(30),
        arrayContenedor(10, 0),
        arrayNombres(0) As String
    ''' <summary>
    ''' These are module-level, so the loops in extraerXml, generarBorrador, abrirBorrador and
    ''' reporte_formaPagos all share the same i rather than each declaring its own counter.
    ''' </summary>
    Public i,
        j,
        conceptos,
        count As Integer
    ''' <summary>
    ''' Initializers run in declaration order when the module is first used, so ARCHIVO_CSV starts
    ''' as ruta's initial Nothing; generarTxt copies ruta into it before writing. The cuenta* fields
    ''' carry account numbers from AppSettings or a parsed report into the grid row. DELIMITADOR
    ''' separates the fixed-width fields in CreaHeader and CreaMovtos, and abrirBorrador also uses
    ''' it to split draft lines.
    ''' </summary>
    Public strRuta As String,
        unidadSistema As String = "%SystemDrive%",
        cuentaImporte,
        cuentaBanco,
        cuentaIva,
        cuentaIsr,
        cuentaIeps,
        CuentaIvaRetencion,
        CuentaIsrRetencion,
        cuentaIepsRetencion As String,
        DELIMITADOR As String = " ",
        ARCHIVO_CSV As String = ruta,
        strRfcEmisor,
        strNombreEmisor,
        strRfcReceptor,
        strNombreReceptor,
        strSerie,
        strFolio,
        total As String,
        noPoliza,
        noPolizaPasada,
        strProceso,
        Directorio_Guardado,
        rutaBorrador,
        numCuenta,
        metodoPago As String

    'Variables para mostrar resultados de formas de pago
    Public contEfectivoCritico, contEfectivo, contCheque, contTranElect, contTarjetaCredi, contMonederoElect, contDineroElect, contVales, contTarjetaDeb, contTarjetaServ, contOtros As Integer
    ''' <summary>
    ''' Per-payment-method totals and counts. reporte_formaPagos fills them and pdf_formasPago reads
    ''' them back, so the PDF reflects the last report run. douTotalPagos is the sum of every row
    ''' that was counted.
    ''' </summary>
    Public douTotalPagos, douEfectivoCritico, douEfectivo, douCheque, douTranElect, douTarjetaCredi, douMonederoElect, douDineroElect, douVales, douTarjetaDeb, douTarjetaServ, douOtros As Double
    Public claveRegistro As String
    Public dgvExcel As DataGridView
    ''' <summary>
    ''' This is read once, when the module is first touched. It goes through this program's own
    ''' ConfigurationManager class, whose AppSettings passes straight to the framework's, so a later
    ''' change to the conexion setting does not reach this field.
    ''' </summary>
    Public strconexion As String = ConfigurationManager.AppSettings("conexion")
    ''' <summary>
    ''' Remaining-files count held as text. cargarFiles loads it and actualizarFiles decrements it;
    ''' both convert it with CDbl, so it must hold a number before actualizarFiles runs.
    ''' </summary>
    Public files As String = ""

    ''' <summary>
    ''' Reads the CFDI XML at ruta into arrayDatos and the shared emitter/receiver fields, then
    ''' appends one grid row. Header attributes come from the loaded XmlDocument, while tax totals
    ''' come from streaming the file twice with XmlTextReader. Versions 3.2 and 3.3 differ in
    ''' attribute casing, in the payment attribute and in how taxes are recognised. An unstamped or
    ''' unsupported file shows a warning and adds nothing.
    ''' </summary>
    Public Sub extraerXml()
        Erase arrayDatos   'reiniciamos el array con cada vuelta
        ReDim arrayDatos(30)   'redimensionamos
        ' Account fields are cleared so that a tax absent from this file leaves its account blank
        ' instead of keeping the previous file's account.
        cuentaImporte = ""
        cuentaBanco = ""
        cuentaIva = ""
        cuentaIsr = ""
        cuentaIeps = ""
        CuentaIvaRetencion = ""
        CuentaIsrRetencion = ""
        cuentaIepsRetencion = ""
        ' Cleared so that a file with neither version attribute falls through to the
        ' unsupported-version branch instead of reusing the previous file's version.
        modXmlToPdf.version = ""
        Dim xmlDoc As XmlDocument = New XmlDocument
        ' Created before the version check and positioned at the start of the file; the
        ' transferred-tax loop of whichever branch runs reads it to the end.
        Dim trasladoReader As XmlTextReader = New XmlTextReader(ruta)
        ' Neither reader has a resolver, so DTDs and external entities named in the file are not
        ' fetched while reading.
        trasladoReader.XmlResolver = Nothing
        xmlDoc.XmlResolver = Nothing
        ' Load parses the whole file up front; malformed XML throws out of extraerXml to its
        ' caller.
        xmlDoc.Load(ruta)

        ' 3.2 spells the attribute version and 3.3 spells it Version. Both lookups run and each
        ' failure is ignored, so whichever attribute exists wins, and the second one wins if both
        ' do.
        Try
            modXmlToPdf.version = xmlDoc("cfdi:Comprobante").Attributes("version").Value
        Catch ex As Exception
        End Try
        Try
            modXmlToPdf.version = xmlDoc("cfdi:Comprobante").Attributes("Version").Value
        Catch ex As Exception
        End Try

        If modXmlToPdf.version = "3.2" Then
            ' Emisor/Receptor RFC and name are read without a Try. If any of them is missing, the
            ' exception leaves extraerXml and no row is added.
            strRfcEmisor = xmlDoc("cfdi:Comprobante")("cfdi:Emisor").Attributes("rfc").Value
            strNombreEmisor = xmlDoc("cfdi:Comprobante")("cfdi:Emisor").Attributes("nombre").Value
            strRfcReceptor = xmlDoc("cfdi:Comprobante")("cfdi:Receptor").Attributes("rfc").Value
            strNombreReceptor = xmlDoc("cfdi:Comprobante")("cfdi:Receptor").Attributes("nombre").Value
            Try
                strSerie = xmlDoc("cfdi:Comprobante").Attributes("serie").Value
            Catch ex As Exception
                strSerie = Nothing
            End Try
            Try
                ' Optional attributes fall back to Nothing, which later shows as an empty grid
                ' cell.
                numCuenta = xmlDoc("cfdi:Comprobante").Attributes("NumCtaPago").Value
            Catch ex As Exception
                numCuenta = Nothing
            End Try
            Try
                strFolio = xmlDoc("cfdi:Comprobante").Attributes("folio").Value
            Catch ex As Exception
                strFolio = Nothing
            End Try
            Try
                metodoPago = xmlDoc("cfdi:Comprobante").Attributes("metodoDePago").Value
            Catch ex As Exception
                metodoPago = Nothing
            End Try
            '0 TipoRegistro
            arrayDatos(0) = "P"
            '1 Fecha
            Try
                arrayDatos(1) = xmlDoc("cfdi:Comprobante").Attributes("fecha").Value
            Catch ex As Exception
                arrayDatos(1) = Nothing
            End Try
            '2 TipoPoliza
            Dim indextipoPoliza As Integer = frmXmlToTxt.cboTipoPoliza.SelectedIndex
            ' The combo index is zero-based, so the first policy type in the list is stored as 1.
            ' generarTxt later branches on the values 1, 2 and 3.
            arrayDatos(2) = (indextipoPoliza + 1)
            '3 Numero
            arrayDatos(3) = frmXmlToTxt.txtNumPoliza.Text
            '4 Clase
            arrayDatos(4) = 1
            '5 Diario
            arrayDatos(5) = "0"
            '6 Descripcion
            Try
                ' The indexer returns the first cfdi:Concepto child, so only the first line item's
                ' description becomes the policy description.
                arrayDatos(6) = xmlDoc("cfdi:Comprobante")("cfdi:Conceptos")("cfdi:Concepto").Attributes("descripcion").Value
            Catch ex As Exception
                arrayDatos(6) = Nothing
            End Try
            '7 SistemaOrigen
            arrayDatos(7) = "1"
            '8 Impresa
            arrayDatos(8) = frmXmlToTxt.cboPolizaImpresa.SelectedIndex
            '9 Ajuste
            arrayDatos(9) = frmXmlToTxt.cboPolizaAjuste.SelectedIndex
            '10 UUID
            Try
                ' A missing TimbreFiscalDigital UUID means the file was not stamped. The routine
                ' stops here, so no grid row is added for that file.
                arrayDatos(10) = xmlDoc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value
            Catch ex As Exception
                MsgBox("XML sin Timbrar, seleccione otro Archivo", MsgBoxStyle.Exclamation, "Aviso")
                Exit Sub
            End Try
            Try
                arrayDatos(21) = xmlDoc("cfdi:Comprobante").Attributes("descuento").Value
            Catch ex As Exception
                arrayDatos(21) = Nothing
            End Try
            Try
                ' Both operands are strings, so the subtraction converts them to numbers: a
                ' subTotal of 1000.00 with a descuento of 100.00 stores 900 in slot 11. If the
                ' conversion fails, the slot becomes Nothing and the clean-up loop below leaves
                ' its amount cell blank.
                arrayDatos(11) = xmlDoc("cfdi:Comprobante").Attributes("subTotal").Value - arrayDatos(21)
            Catch ex As Exception
                arrayDatos(11) = Nothing
            End Try
            ' ToString throws if the cuentaImporte key is absent from AppSettings, which aborts
            ' the extraction before any row is added.
            cuentaImporte = System.Configuration.ConfigurationManager.AppSettings("cuentaImporte").ToString()
            '12 13 14 Traslados
            Dim impuestoR As String = ""
            Dim importeR As String = ""

            importeR = 0

            ' Unlike the 3.3 loop, no Depth test is applied here: every cfdi:Traslado element in
            ' the document, at whatever nesting level, adds to the totals.
            Do While trasladoReader.Read


                Select Case trasladoReader.NodeType
                    Case XmlNodeType.Element

                        If trasladoReader.Name = "cfdi:Traslado" Then
                            If trasladoReader.HasAttributes Then
                                ' importeR restarts at 0 for each element, so a Traslado without
                                ' an importe attribute adds nothing. The attribute scan then picks
                                ' out impuesto and importe by name.
                                importeR = 0
                                While (trasladoReader.MoveToNextAttribute)

                                    If trasladoReader.Name = "impuesto" Then
                                        impuestoR = trasladoReader.Value
                                    End If
                                    If trasladoReader.Name = "importe" Then
                                        importeR = trasladoReader.Value
                                    End If

                                End While

                                If impuestoR = "IVA" Then
                                    ' CDec of the still-empty slot gives 0, so the first IVA
                                    ' element sets the total and later ones add to it: importes of
                                    ' 160.00 and 16.00 leave 176.00 in slot 12. The account key is
                                    ' looked up only when that tax appears.
                                    arrayDatos(12) = CDec(arrayDatos(12)) + CDec(importeR)
                                    cuentaIva = System.Configuration.ConfigurationManager.AppSettings("cuentaIva").ToString()
                                ElseIf impuestoR = "ISR" Then
                                    arrayDatos(13) = CDec(arrayDatos(13)) + CDec(importeR)
                                    cuentaIsr = System.Configuration.ConfigurationManager.AppSettings("cuentaIsr").ToString()
                                ElseIf impuestoR = "IEPS" Then
                                    arrayDatos(14) = CDec(arrayDatos(14)) + CDec(importeR)
                                    cuentaIeps = System.Configuration.ConfigurationManager.AppSettings("cuentaIeps").ToString()
                                End If

                            End If
                        End If

                        Exit Select

                    Case XmlNodeType.Text
                        Exit Select

                    Case XmlNodeType.EndElement
                        Exit Select
                End Select
            Loop
            trasladoReader.Close()
            '15 16 17 Retenciones
            trasladoReader = New XmlTextReader(ruta)
            trasladoReader.XmlResolver = Nothing
            Do While trasladoReader.Read

                Select Case trasladoReader.NodeType

                    Case XmlNodeType.Element

                        If trasladoReader.Name = "cfdi:Retencion" Then
                            If trasladoReader.HasAttributes Then
                                importeR = 0
                                While (trasladoReader.MoveToNextAttribute)

                                    If trasladoReader.Name = "impuesto" Then
                                        impuestoR = trasladoReader.Value
                                    End If
                                    If trasladoReader.Name = "importe" Then
                                        importeR = trasladoReader.Value
                                    End If

                                End While

                                If impuestoR = "IVA" Then
                                    ' Withholdings fill slots 15–17 with their own account keys,
                                    ' mirroring the transferred-tax slots 12–14.
                                    arrayDatos(15) = CDec(arrayDatos(15)) + CDec(importeR)
                                    CuentaIvaRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIvaRetencion").ToString()
                                ElseIf impuestoR = "ISR" Then
                                    arrayDatos(16) = CDec(arrayDatos(16)) + CDec(importeR)
                                    CuentaIsrRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIsrRetencion").ToString()
                                ElseIf impuestoR = "IEPS" Then
                                    arrayDatos(17) = CDec(arrayDatos(17)) + CDec(importeR)
                                    cuentaIepsRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIepsRetencion").ToString()
                                End If
                            End If

                        End If

                        Exit Select

                    Case XmlNodeType.Text

                        Exit Select

                    Case XmlNodeType.EndElement
                        Exit Select

                End Select
            Loop
            trasladoReader.Close()
            '18 Naturaleza
            Try
                arrayDatos(18) = xmlDoc("cfdi:Comprobante").Attributes("tipoDeComprobante").Value
            Catch ex As Exception
                arrayDatos(18) = Nothing
            End Try
            '19 Total
            Try
                arrayDatos(19) = xmlDoc("cfdi:Comprobante").Attributes("total").Value
            Catch ex As Exception
                arrayDatos(19) = Nothing
            End Try
            cuentaBanco = System.Configuration.ConfigurationManager.AppSettings("cuentaBanco").ToString()
            '20 RFC
            Dim cboOpcion As String = frmXmlToTxt.cboTipoDoc.Text
            ' Slot 20 holds the other party's RFC: for Emisor it is the receptor's, for Receptor
            ' the emisor's. Any other combo text leaves it Nothing. generarTxt writes this value
            ' (grid column 28) as the reference of each movement.
            If cboOpcion = "Emisor" Then
                arrayDatos(20) = strRfcReceptor
            ElseIf cboOpcion = "Receptor" Then
                arrayDatos(20) = strRfcEmisor
            End If

        ElseIf modXmlToPdf.version = "3.3" Then
            ' 3.3 uses capitalised attribute names (Rfc, Nombre, Serie, Folio, Fecha, SubTotal,
            ' Total); apart from that, this branch fills the same slots as the 3.2 branch.
            strRfcEmisor = xmlDoc("cfdi:Comprobante")("cfdi:Emisor").Attributes("Rfc").Value
            strNombreEmisor = xmlDoc("cfdi:Comprobante")("cfdi:Emisor").Attributes("Nombre").Value
            strRfcReceptor = xmlDoc("cfdi:Comprobante")("cfdi:Receptor").Attributes("Rfc").Value
            strNombreReceptor = xmlDoc("cfdi:Comprobante")("cfdi:Receptor").Attributes("Nombre").Value
            Try
                strSerie = xmlDoc("cfdi:Comprobante").Attributes("Serie").Value
            Catch ex As Exception
                strSerie = Nothing
            End Try
            Try
                numCuenta = xmlDoc("cfdi:Comprobante").Attributes("NumCtaPago").Value
            Catch ex As Exception
                numCuenta = Nothing
            End Try
            Try
                strFolio = xmlDoc("cfdi:Comprobante").Attributes("Folio").Value
            Catch ex As Exception
                strFolio = Nothing
            End Try
            Try
                ' In 3.3 the payment code comes from FormaPago (01, 02, 03 and so on), the values
                ' reporte_formaPagos groups on. The 3.2 branch reads metodoDePago instead, whose
                ' text may be EFECTIVO.
                metodoPago = xmlDoc("cfdi:Comprobante").Attributes("FormaPago").Value
            Catch ex As Exception
                metodoPago = Nothing
            End Try
            '0 TipoRegistro
            arrayDatos(0) = "P"
            '1 Fecha
            Try
                arrayDatos(1) = xmlDoc("cfdi:Comprobante").Attributes("Fecha").Value
            Catch ex As Exception
                arrayDatos(1) = Nothing
            End Try
            '2 TipoPoliza
            Dim indextipoPoliza As Integer = frmXmlToTxt.cboTipoPoliza.SelectedIndex
            arrayDatos(2) = (indextipoPoliza + 1)
            '3 Numero
            arrayDatos(3) = frmXmlToTxt.txtNumPoliza.Text
            '4 Clase
            arrayDatos(4) = 1
            '5 Diario
            arrayDatos(5) = "0"
            '6 Descripcion
            Try
                arrayDatos(6) = xmlDoc("cfdi:Comprobante")("cfdi:Conceptos")("cfdi:Concepto").Attributes("Descripcion").Value
            Catch ex As Exception
                arrayDatos(6) = Nothing
            End Try
            '7 SistemaOrigen
            arrayDatos(7) = "1"
            '8 Impresa
            arrayDatos(8) = frmXmlToTxt.cboPolizaImpresa.SelectedIndex
            '9 Ajuste
            arrayDatos(9) = frmXmlToTxt.cboPolizaAjuste.SelectedIndex
            '10 UUID
            Try
                arrayDatos(10) = xmlDoc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value
            Catch ex As Exception
                MsgBox("XML sin Timbrar, seleccione otro Archivo", MsgBoxStyle.Exclamation, "Aviso")
                Exit Sub
            End Try
            Try
                arrayDatos(21) = xmlDoc("cfdi:Comprobante").Attributes("Descuento").Value
            Catch ex As Exception
                arrayDatos(21) = Nothing
            End Try

            Try
                arrayDatos(11) = xmlDoc("cfdi:Comprobante").Attributes("SubTotal").Value - arrayDatos(21)
            Catch ex As Exception
                arrayDatos(11) = Nothing
            End Try
            cuentaImporte = System.Configuration.ConfigurationManager.AppSettings("cuentaImporte").ToString()
            '12 13 14 Traslados
            Dim impuestoR As String = ""
            Dim importeR As String = ""

            importeR = 0

            Do While trasladoReader.Read


                Select Case trasladoReader.NodeType
                    Case XmlNodeType.Element

                        ' Depth 3 keeps only the comprobante-level summary: Comprobante is at
                        ' depth 0, Impuestos 1, Traslados 2, Traslado 3. A per-concept Traslado
                        ' sits at depth 5 (Conceptos 1, Concepto 2, Impuestos 3, Traslados 4), so
                        ' it is skipped. An XML declaration does not shift element depth.
                        If trasladoReader.Name = "cfdi:Traslado" AndAlso trasladoReader.Depth = 3 Then
                            If trasladoReader.HasAttributes Then
                                importeR = 0
                                While (trasladoReader.MoveToNextAttribute)

                                    If trasladoReader.Name = "Impuesto" Then
                                        impuestoR = trasladoReader.Value
                                    End If
                                    If trasladoReader.Name = "Importe" Then
                                        importeR = trasladoReader.Value
                                    End If

                                End While

                                ' 3.3 identifies taxes by code rather than by name: 002 goes to
                                ' the IVA slot, 001 to ISR and 003 to IEPS. These are the same
                                ' slots the 3.2 branch fills from the names IVA, ISR and IEPS.
                                If impuestoR = "002" Then
                                    arrayDatos(12) = CDec(arrayDatos(12)) + CDec(importeR)
                                    cuentaIva = System.Configuration.ConfigurationManager.AppSettings("cuentaIva").ToString()
                                ElseIf impuestoR = "001" Then
                                    arrayDatos(13) = CDec(arrayDatos(13)) + CDec(importeR)
                                    cuentaIsr = System.Configuration.ConfigurationManager.AppSettings("cuentaIsr").ToString()
                                ElseIf impuestoR = "003" Then
                                    arrayDatos(14) = CDec(arrayDatos(14)) + CDec(importeR)
                                    cuentaIeps = System.Configuration.ConfigurationManager.AppSettings("cuentaIeps").ToString()
                                End If

                            End If
                        End If

                        Exit Select

                    Case XmlNodeType.Text
                        Exit Select

                    Case XmlNodeType.EndElement
                        Exit Select
                End Select
            Loop
            trasladoReader.Close()
            '15 16 17 Retenciones
            trasladoReader = New XmlTextReader(ruta)
            trasladoReader.XmlResolver = Nothing
            Do While trasladoReader.Read

                Select Case trasladoReader.NodeType

                    Case XmlNodeType.Element

                        ' The same depth-3 rule applies here: only the summary cfdi:Retencion
                        ' elements under the comprobante's own Impuestos/Retenciones are counted.
                        If trasladoReader.Name = "cfdi:Retencion" AndAlso trasladoReader.Depth = 3 Then
                            If trasladoReader.HasAttributes Then
                                importeR = 0
                                While (trasladoReader.MoveToNextAttribute)

                                    If trasladoReader.Name = "Impuesto" Then
                                        impuestoR = trasladoReader.Value
                                    End If
                                    If trasladoReader.Name = "Importe" Then
                                        importeR = trasladoReader.Value
                                    End If

                                End While

                                If impuestoR = "002" Then
                                    arrayDatos(15) = CDec(arrayDatos(15)) + CDec(importeR)
                                    CuentaIvaRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIvaRetencion").ToString()
                                ElseIf impuestoR = "001" Then
                                    arrayDatos(16) = CDec(arrayDatos(16)) + CDec(importeR)
                                    CuentaIsrRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIsrRetencion").ToString()
                                ElseIf impuestoR = "003" Then
                                    arrayDatos(17) = CDec(arrayDatos(17)) + CDec(importeR)
                                    cuentaIepsRetencion = System.Configuration.ConfigurationManager.AppSettings("cuentaIepsRetencion").ToString()
                                End If
                            End If

                        End If

                        Exit Select

                    Case XmlNodeType.Text

                        Exit Select

                    Case XmlNodeType.EndElement
                        Exit Select

                End Select
            Loop
            trasladoReader.Close()
            '18 Naturaleza
            Try
                arrayDatos(18) = xmlDoc("cfdi:Comprobante").Attributes("TipoDeComprobante").Value
            Catch ex As Exception
                arrayDatos(18) = Nothing
            End Try
            '19 Total
            Try
                arrayDatos(19) = xmlDoc("cfdi:Comprobante").Attributes("Total").Value
            Catch ex As Exception
                arrayDatos(19) = Nothing
            End Try
            cuentaBanco = System.Configuration.ConfigurationManager.AppSettings("CuentaBanco").ToString()
            '20 RFC
            Dim cboOpcion As String = frmXmlToTxt.cboTipoDoc.Text
            If cboOpcion = "Emisor" Then
                arrayDatos(20) = strRfcReceptor
            ElseIf cboOpcion = "Receptor" Then
                arrayDatos(20) = strRfcEmisor
            End If
        Else
            ' Any version other than 3.2 or 3.3, including a file with no version attribute at
            ' all, stops here without adding a row.
            MsgBox("Version de XML no soportada, seleccione otro Archivo", MsgBoxStyle.Exclamation, "Aviso")
            Exit Sub
        End If

        ' Both readers were already closed after their passes; only the references are dropped
        ' here.
        xmlDoc = Nothing
        trasladoReader = Nothing

        'Asignamos los datos al DataGridView
        frmXmlToTxt.dgvXml.Rows.Add(arrayDatos(1), arrayDatos(2), arrayDatos(3), strRfcEmisor, strNombreEmisor, strRfcReceptor, strNombreReceptor, arrayDatos(10), strSerie, strFolio, arrayDatos(6), cuentaBanco, CType(arrayDatos(19), Decimal).ToString("C"), cuentaImporte, CType(arrayDatos(11), Decimal).ToString("C"), cuentaIva, CType(arrayDatos(12), Decimal).ToString("C"), cuentaIsr, CType(arrayDatos(13), Decimal).ToString("C"), cuentaIeps, CType(arrayDatos(14), Decimal).ToString("C"), CuentaIvaRetencion, CType(arrayDatos(15), Decimal).ToString("C"), CuentaIsrRetencion, CType(arrayDatos(16), Decimal).ToString("C"), cuentaIepsRetencion, CType(arrayDatos(17), Decimal).ToString("C"), arrayDatos(18), arrayDatos(20), frmXmlToTxt.cboTipoDoc.Text, numCuenta, metodoPago)

        ' Grid columns as added above: 0 date, 1 policy type, 2 number, 3–6 emitter/receiver RFC
        ' and name, 7 UUID, 8 series, 9 folio, 10 description. Then come account/amount pairs:
        ' 11/12 bank/total, 13/14 amount, 15/16 IVA, 17/18 ISR, 19/20 IEPS, and 21/22 through
        ' 25/26 withheld IVA/ISR/IEPS. Last are 27 voucher type, 28 counterpart RFC, 29 document
        ' type, 30 account and 31 payment code. Every row is re-normalised, not only the new one.
        For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
            For i = 0 To row.Cells.Count - 1
                'cambios
                If row.Cells(i).Value = "" Then
                    row.Cells(i).Value = Nothing
                ElseIf ((row.Cells(i).Value <> "") And row.Cells(i).ColumnIndex = 12 Or row.Cells(i).ColumnIndex = 14 Or row.Cells(i).ColumnIndex = 16 Or row.Cells(i).ColumnIndex = 18 Or row.Cells(i).ColumnIndex = 20 Or row.Cells(i).ColumnIndex = 22 Or row.Cells(i).ColumnIndex = 24 Or row.Cells(i).ColumnIndex = 26) Then
                    ' Amount cells (even columns 12–26) that are not above zero are cleared. A tax
                    ' absent from the file arrives as a formatted zero and becomes an empty cell.
                    ' generarTxt skips empty amounts, so cleared cells produce no movement line.
                    If CDec(row.Cells(i).Value.ToString) > 0 Then
                    Else
                        row.Cells(i).Value = Nothing
                    End If
                End If
                'fin cambio
                If (row.Cells(i).ColumnIndex = 12 Or row.Cells(i).ColumnIndex = 14 Or row.Cells(i).ColumnIndex = 16 Or row.Cells(i).ColumnIndex = 18 Or row.Cells(i).ColumnIndex = 20 Or row.Cells(i).ColumnIndex = 22 Or row.Cells(i).ColumnIndex = 24 Or row.Cells(i).ColumnIndex = 26) Then
                    If row.Cells(i).Value <> Nothing And row.Cells(i).Value <> "" Then
                        ' Remaining amounts are re-rendered in the current culture's currency
                        ' format; for example, 1160 becomes $1,160.00 under a culture whose symbol
                        ' is $.
                        row.Cells(i).Value = (CDec(row.Cells(i).Value)).ToString("C")
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Appends the grid's policies to the text file at ruta. It writes one P header line each time
    ''' the policy number changes, then one M1 movement line for each non-empty amount, with the
    ''' debit or credit side chosen by policy type. On success the file is opened, registered copies
    ''' have their remaining-files count updated, and the generate button is disabled.
    ''' </summary>
    Public Sub generarTxt()
        Try
            ARCHIVO_CSV = ruta
            ' Sorting on Numero Poliza puts rows of the same policy next to each other, which the
            ' header test below depends on. The column holds text, so a policy numbered 10 sorts
            ' before 9.
            frmXmlToTxt.dgvXml.Sort(frmXmlToTxt.dgvXml.Columns("Numero Poliza"), System.ComponentModel.ListSortDirection.Ascending)
            total = ""
            noPoliza = ""
            noPolizaPasada = ""
            ' Opened in append mode, so running this again on the same file adds a second copy
            ' after the existing lines. Encoding.Default is the platform's default encoding.
            Using writer As New StreamWriter(ARCHIVO_CSV, True, Encoding.Default)
                Dim linea As String = String.Empty
                For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
                    noPoliza = row.Cells(2).Value.ToString
                    If noPoliza <> noPolizaPasada Then
                        ' Header inputs: cell 0's ISO date text converts to Date and is written as
                        ' yyyyMMdd, and cell 2 converts to Integer. The concept is the folio plus
                        ' the description (cells 9 and 10). Impresa and Ajuste come from
                        ' arrayDatos(8) and (9), the combo values of the most recent extraction,
                        ' not from the row. A failed conversion lands in the Catch below.
                        linea = CreaHeader(row.Cells(0).Value.ToString, row.Cells(1).Value.ToString, row.Cells(2).Value, "1", 0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "1", arrayDatos(8), arrayDatos(9), "")
                        With writer
                            .WriteLine(linea)
                        End With
                        noPolizaPasada = noPoliza
                    End If
                    ' Policy type 1 posts the withheld taxes and the total (bank) as debits, and
                    ' the amount and transferred taxes as credits. The two sides are equal exactly
                    ' when balance() passes. Example: amount 1000, IVA 160 and withheld IVA 106.67
                    ' give a total of 1053.33, so debits are 106.67 + 1053.33 = 1160 and credits
                    ' are 1000 + 160 = 1160.
                    If row.Cells(1).Value = "1" Then
                        If Convert.ToString(row.Cells(22).Value) <> "" Then
                            If Convert.ToString(row.Cells(21).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(21).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(22).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                ' Exit Sub inside Using still disposes the writer, so the file
                                ' keeps the lines written so far. The file is not opened and the
                                ' generate button stays enabled.
                                MsgBox("Agregar Numero de Cuenta de IVA Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(24).Value) <> "" Then
                            If Convert.ToString(row.Cells(23).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(23).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(24).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de ISR Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(26).Value) <> "" Then
                            If Convert.ToString(row.Cells(25).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(25).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(26).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IEPS Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(12).Value) <> "" Then
                            If Convert.ToString(row.Cells(11).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(11).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(12).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de Banco", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(14).Value) <> "" Then
                            If Convert.ToString(row.Cells(13).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(13).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(14).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de Importe", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(18).Value) <> "" Then
                            If Convert.ToString(row.Cells(17).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(17).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(18).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de ISR", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(16).Value) <> "" Then
                            If Convert.ToString(row.Cells(15).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(15).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(16).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IVA", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(20).Value) <> "" Then
                            If Convert.ToString(row.Cells(19).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(19).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(20).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IEPS", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                    ElseIf row.Cells(1).Value = "2" Then
                        ' Policy type 2 reverses type 1: the amount and transferred taxes are
                        ' debits, and the withheld taxes and the total are credits.
                        If Convert.ToString(row.Cells(14).Value) <> "" Then
                            If Convert.ToString(row.Cells(13).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(13).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(14).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de Importe", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(18).Value) <> "" Then
                            If Convert.ToString(row.Cells(17).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(17).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(18).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de ISR", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(16).Value) <> "" Then
                            If Convert.ToString(row.Cells(15).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(15).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(16).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IVA", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(20).Value) <> "" Then
                            If Convert.ToString(row.Cells(19).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(19).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(20).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IEPS", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(22).Value) <> "" Then
                            If Convert.ToString(row.Cells(21).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(21).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(22).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IVA Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(24).Value) <> "" Then
                            If Convert.ToString(row.Cells(23).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(23).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(24).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de ISR Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(26).Value) <> "" Then
                            If Convert.ToString(row.Cells(25).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(25).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(26).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de IEPS Retenido", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                        If Convert.ToString(row.Cells(12).Value) <> "" Then
                            If Convert.ToString(row.Cells(11).Value) <> "" Then
                                linea = CreaMovtos(row.Cells(11).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(12).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                With writer
                                    .WriteLine(linea)
                                End With
                            Else
                                MsgBox("Agregar Numero de Cuenta de Banco", vbExclamation, "Aviso")
                                Exit Sub
                            End If
                        End If
                    ElseIf row.Cells(1).Value = "3" Then
                        ' Policy type 3 depends on the document type in cell 29: Emisor posts like
                        ' type 1 and Receptor posts like type 2.
                        If row.Cells(29).Value = "Emisor" Then
                            If Convert.ToString(row.Cells(22).Value) <> "" Then
                                If Convert.ToString(row.Cells(21).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(21).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(22).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IVA Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(24).Value) <> "" Then
                                If Convert.ToString(row.Cells(23).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(23).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(24).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de ISR Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(26).Value) <> "" Then
                                If Convert.ToString(row.Cells(25).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(25).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(26).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IEPS Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(12).Value) <> "" Then
                                If Convert.ToString(row.Cells(11).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(11).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(12).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de Banco", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(14).Value) <> "" Then
                                If Convert.ToString(row.Cells(13).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(13).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(14).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de Importe", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(18).Value) <> "" Then
                                If Convert.ToString(row.Cells(17).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(17).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(18).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de ISR", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(16).Value) <> "" Then
                                If Convert.ToString(row.Cells(15).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(15).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(16).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IVA", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(20).Value) <> "" Then
                                If Convert.ToString(row.Cells(19).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(19).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(20).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IEPS", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                        ElseIf row.Cells(29).Value = "Receptor" Then
                            If Convert.ToString(row.Cells(14).Value) <> "" Then
                                If Convert.ToString(row.Cells(13).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(13).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(14).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de Importe", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(18).Value) <> "" Then
                                If Convert.ToString(row.Cells(17).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(17).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(18).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de ISR", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(16).Value) <> "" Then
                                If Convert.ToString(row.Cells(15).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(15).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(16).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IVA", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(20).Value) <> "" Then
                                If Convert.ToString(row.Cells(19).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(19).Value.ToString, TMovto.Cargo, Convert.ToString(row.Cells(20).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IEPS", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(22).Value) <> "" Then
                                If Convert.ToString(row.Cells(21).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(21).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(22).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IVA Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(24).Value) <> "" Then
                                If Convert.ToString(row.Cells(23).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(23).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(24).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de ISR Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(26).Value) <> "" Then
                                If Convert.ToString(row.Cells(25).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(25).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(26).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de IEPS Retenido", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                            If Convert.ToString(row.Cells(12).Value) <> "" Then
                                If Convert.ToString(row.Cells(11).Value) <> "" Then
                                    linea = CreaMovtos(row.Cells(11).Value.ToString, TMovto.Abono, Convert.ToString(row.Cells(12).Value), Convert.ToString(row.Cells(28).Value), 0, 0.0, (row.Cells(9).Value) & " " & (row.Cells(10).Value), "", "")
                                    With writer
                                        .WriteLine(linea)
                                    End With
                                Else
                                    MsgBox("Agregar Numero de Cuenta de Banco", vbExclamation, "Aviso")
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' Only a warning is shown and the loop goes on to the next row, so
                            ' this row's header may already be in the file with no movements. Rows
                            ' whose type is not 1, 2 or 3 match no branch and also produce only a
                            ' header.
                            MsgBox("No se pudo Generar Correctamente los Movimientos, No especificaste el Tipo de Documento (Emisor/Receptor, Necesario para Tipo de Poliza Diario),Elimina el TXT y Llena todos los campos", vbExclamation, "Alerta")

                        End If
                    End If
                Next
            End Using
            ' Process here is this program's own class, so the finished file opens in the
            ' desktop's associated viewer, through xdg-open when not on Windows.
            Process.Start(ARCHIVO_CSV)
            'updatefiles
            If licencia = "Registrado" Then
                ' Only registered copies decrement the remaining-files count, by the number of
                ' grid rows written.
                actualizarFiles()
            End If
            ' The early exits and the Catch all return before this line, so the button stays
            ' enabled after any failure.
            mdiXmlToTxt.btnGenerarTxt.Enabled = False
        Catch ex As Exception
            ' Conversion failures in CreaHeader or CreaMovtos and file errors end here with the
            ' exception text. Lines written before the failure stay in the file, because the Using
            ' block still flushes and closes the writer.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
        End Try

    End Sub
    Public Enum TPoliza
        Ingreso
        Egreso
        Diario
        Orden
    End Enum
    ''' <summary>
    ''' CreaMovtos concatenates this value into the line, which writes its number: Cargo as 0 and
    ''' Abono as 1.
    ''' </summary>
    Public Enum TMovto
        Cargo
        Abono
    End Enum
    'FUNCION PARA CREAR LOS ENCABEZADOS DE LAS POLIZAS
    Public Function CreaHeader(ByVal Fecha As Date, ByVal TipoPoliza As String, ByVal Folio As Integer, ByVal Clase As String, ByVal idDiario As Integer, ByVal Concepto As String, ByVal SistemaOrigen As String, ByVal Impresa As String, ByVal Ajuste As String, ByVal UUID As String) As String
        ' Builds one P header line of fixed-width fields separated by DELIMITADOR: type padded to
        ' 2, date as yyyyMMdd, policy type right-aligned in 4, folio right-aligned in 9, class,
        ' journal padded to 10, concept at exactly 100, origin right-aligned in 2, printed and
        ' adjustment as integers, and UUID padded to 36, followed by a trailing separator. For
        ' example, type 1 and folio 15 give "P ", "   1" and "       15".
        Dim TipoRegistro = "P"
        Dim Tcontrol As String
        Dim sepContr As String
        Tcontrol = ""
        sepContr = DELIMITADOR
        Tcontrol = Tcontrol & Trim(TipoRegistro).PadRight(2)
        Tcontrol += sepContr & Format(Fecha, "yyyyMMdd")
        Tcontrol += sepContr & Trim(TipoPoliza).PadLeft(4)
        Tcontrol += sepContr & Trim(Folio).PadLeft(9)
        Tcontrol += sepContr & Trim(Clase)
        Tcontrol += sepContr & Trim(idDiario).PadRight(10)
        ' Padding to 100 and then taking characters 1–100 makes the concept exactly 100 wide: a
        ' short concept is space-filled and a long one is cut.
        Tcontrol += sepContr & Mid(Trim(Concepto).PadRight(100), 1, 100)
        Tcontrol += sepContr & Trim(SistemaOrigen).PadLeft(2)
        ' CInt turns Nothing into 0 but throws on non-numeric text.
        Tcontrol += sepContr & CInt(Impresa)
        Tcontrol += sepContr & CInt(Ajuste)
        Tcontrol += sepContr & Trim(UUID).PadRight(36)
        Tcontrol += sepContr
        Return Tcontrol
    End Function

    'Funcion para crear movimientos de las polizas
    Public Function CreaMovtos(ByVal idCuenta As String, ByVal TipoMovimiento As TMovto, ByVal Importe As Double, ByVal Referencia As String, ByVal idDiario As Integer, ByVal ImporteME As Double, ByVal Concepto As String, ByVal idSegNeg As String, ByVal UUID As String) As String
        ' Builds one M1 movement line in the same style: account padded to 30, reference 20, 0 or
        ' 1 for debit/credit, amount and foreign-currency amount each formatted then padded to 20,
        ' journal 10, concept at exactly 100, segment 4 and UUID 36, followed by a trailing
        ' separator.
        Dim TipoRegistro = "M1"
        Dim Mcontrol As String
        Dim sepContr As String
        Mcontrol = ""
        sepContr = DELIMITADOR
        Mcontrol += Trim(TipoRegistro).PadRight(2)
        ' PadRight only widens, so a value longer than its width is kept whole and pushes every
        ' later field to the right. The account is not trimmed first.
        Mcontrol += sepContr & idCuenta.PadRight(30)
        Mcontrol += sepContr & Trim(Referencia).PadRight(20)
        Mcontrol += sepContr & TipoMovimiento
        ' The format 0.0# keeps one or two decimals: 1160 becomes 1160.0 and 1053.33 stays
        ' 1053.33.
        Mcontrol += sepContr & Format(Importe, "0.0#").PadRight(20)
        Mcontrol += sepContr & Trim(idDiario).PadRight(10)
        Mcontrol += sepContr & Format(ImporteME, "0.0#").PadRight(20)
        Mcontrol += sepContr & Mid(Trim(Concepto).PadRight(100), 1, 100)
        Mcontrol += sepContr & Trim(idSegNeg).PadRight(4)
        Mcontrol += sepContr & Trim(UUID).PadRight(36)
        Mcontrol += sepContr
        Return Mcontrol
    End Function
    ''' <summary>
    ''' Checks the arithmetic of every grid row and shows one error box for each row that does not
    ''' balance. Rows that balance produce no message.
    ''' </summary>
    Public Sub balance()
        For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
            ' Amount plus transferred IVA, ISR and IEPS, minus the three withholdings, must equal
            ' the total exactly, with no tolerance: 1000 + 160 − 106.67 = 1053.33 passes, but a
            ' total of 1053.34 fails. Blank cells convert to 0.
            If (CType(row.Cells(14).Value, Decimal) + CType(row.Cells(16).Value, Decimal) + CType(row.Cells(18).Value, Decimal) + CType(row.Cells(20).Value, Decimal) - CType(row.Cells(22).Value, Decimal) - CType(row.Cells(24).Value, Decimal) - CType(row.Cells(26).Value, Decimal)) = CType(row.Cells(12).Value, Decimal) Then
            Else
                MsgBox("Error al hacer balance, Checa que los importes esten correctos en el renglon" & row.ToString, MsgBoxStyle.Critical, "Balance")
            End If
        Next
    End Sub

    'Funcion para generar archivo de Excel
    Public Function GridAExcel(ByVal ElGrid As DataGridView) As Boolean
        '*************************************************
        'Crea la aplicación Excel y el libro de trabajo.
        Dim ExcelApp As New Application()
        '*************************************************
        Try
            ' Adds a workbook in a new Excel instance, then inserts an extra sheet, which becomes
            ' the one that receives the grid.
            Dim libroTrabajo As Excel.Workbook = ExcelApp.Workbooks.Add()
            Dim HojaTrabajo As Excel.Worksheet = CType(libroTrabajo.Worksheets.Add(), Excel.Worksheet)
            ' Excel rejects sheet names longer than 31 characters or containing characters such as
            ' / or ?; such a name ends in the Catch.
            HojaTrabajo.Name = "Poliza " & frmXmlToTxt.txtNumPoliza.Text

            Dim NumColumnas As Integer = ElGrid.ColumnCount
            Dim NumFilas As Integer = ElGrid.RowCount
            'PARA ENCABEZADOS
            For j As Integer = 1 To NumColumnas
                ' Excel cells are 1-based, so grid column j−1 fills sheet column j. Row 1 holds
                ' the column Names, not their header texts.
                HojaTrabajo.Cells(1, j) = ElGrid.Columns(j - 1).Name
            Next

            For i As Integer = 0 To NumFilas - 1
                For j As Integer = 0 To NumColumnas - 1
                    ' Data starts at sheet row 2. Each cell is a separate interop call, so large
                    ' grids are written slowly.
                    HojaTrabajo.Cells(i + 2, j + 1) = ElGrid.Rows(i).Cells(j).Value
                Next
            Next

            HojaTrabajo.Rows(1).Font.Bold = 1    'Encabezados en negrita 
            HojaTrabajo.Rows(1).HorizontalAlignment = 3    '3 centrado

            'Autoajustar el ancho de las columnas
            HojaTrabajo.Columns.AutoFit()

            ' The workbook is left open and unsaved in a visible Excel window. The references are
            ' dropped without calling Quit, which leaves Excel running for the user to save the
            ' file.
            ExcelApp.Application.Visible = True
            MsgBox("Se Genero el Documento de Excel Correctamente, Guarde el archivo antes de Cerrar", MsgBoxStyle.Information, "Excel")
            HojaTrabajo = Nothing
            libroTrabajo = Nothing
            ExcelApp = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al exportar a Excel")
            ' Returns False on any failure and True once the sheet has been shown.
            GridAExcel = False
            Exit Function
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Loads the remaining-files count for the e-mail in the correo setting from the registro_tools
    ''' table, passing the address as a parameter rather than in the SQL text. With no matching row,
    ''' files becomes "1".
    ''' </summary>
    Public Sub cargarFiles()
        Dim conn As New MySqlConnection
        Dim comm As New MySqlCommand
        Dim da As New MySqlDataAdapter
        Dim Tabla As New DataTable
        Dim ds As New DataSet
        Dim correo As String = System.Configuration.ConfigurationManager.AppSettings("correo").ToString()
        Try
            conn.ConnectionString = strconexion
            conn.Open()

            Dim sql As String = "SELECT * FROM registro_tools WHERE CORREO = @correo"
            da.SelectCommand = New MySqlCommand(sql, conn)
            da.SelectCommand.Parameters.AddWithValue("@correo", correo)
            da.Fill(ds, "registro_tools")
            If ds.Tables("registro_tools").DefaultView.Count > 0 Then
                files = ds.Tables("registro_tools").Rows(0)("FILES").ToString.Trim
            Else
                ' The Integer 1 assigned to a String field is stored as the text "1".
                files = 1
            End If
        Catch ex As Exception
            MsgBox("Error" & ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ' The connection is closed in Finally whether or not the query succeeded. An error
            ' only shows a message, and files keeps its previous value.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the grid's row count from files, writes the result back for the correo account,
    ''' then re-reads it so the message shows the value actually stored.
    ''' </summary>
    Public Sub actualizarFiles()
        Dim conn As New MySqlConnection
        Dim comm As New MySqlCommand
        Dim da As New MySqlDataAdapter
        Dim Tabla As New DataTable
        Dim ds As New DataSet

        Try
            conn.ConnectionString = strconexion
            ' Example: files "50" with 12 grid rows stores "38". files must already hold a number
            ' from cargarFiles; otherwise CDbl throws and only an error message appears.
            Dim filesRestantes As String = CStr(CDbl(files) - frmXmlToTxt.dgvXml.RowCount)
            Dim sql As String = "UPDATE registro_tools SET FILES = (@files) WHERE CORREO =(@correo) "
            Dim numrows As Integer
            conn.Open()
            comm = New MySqlCommand(sql, conn)
            comm.Parameters.AddWithValue("@files", filesRestantes)
            comm.Parameters.AddWithValue("@correo", System.Configuration.ConfigurationManager.AppSettings("correo").ToString())
            numrows = comm.ExecuteNonQuery
            conn.Close()
            ' The connection is closed before cargarFiles opens its own.
            cargarFiles()
            MsgBox("Files Restantes: " & files, MsgBoxStyle.Information, "Aviso")
        Catch ex As Exception
            MsgBox("Error" & ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates error.txt under strRuta, or empties it if it exists. agregar_proceso only appends
    ''' when this file exists, so this must run first.
    ''' </summary>
    Public Sub generarArchivo_procesos()
        'GENERA ARCHIVO
        Dim fs As FileStream
        fs = File.Create(strRuta & "\TALVEBEX_Tools\Xml To Txt\error.txt")
        fs.Close()
    End Sub

    Public Sub agregar_proceso()
        'AGREGA PROCESOS AL ARCHIVO
        Dim fichero As String = strRuta & "\TALVEBEX_Tools\Xml To Txt\error.txt"
        ' Without the file nothing is written. Each call appends strProceso as one line.
        If File.Exists(fichero) Then
            Dim buff As StreamWriter
            buff = New StreamWriter(fichero, True)
            buff.WriteLine(strProceso)
            buff.Close()
        End If
    End Sub

    ''' <summary>
    ''' The draft file name is today's date as ddMMyyyy, then _Borrador_Poliza, the policy-type text
    ''' and the policy number, for example …_Borrador_PolizaDiario15.txt. It is saved under
    ''' strRuta's Borradores folder.
    ''' </summary>
    Public Sub generarBorrador()
        Dim archivoBorrador As String = Format(Today(), "ddMMyyyy") & "_Borrador_Poliza" & frmXmlToTxt.cboTipoPoliza.Text & frmXmlToTxt.txtNumPoliza.Text & ".txt"
        Directorio_Guardado = strRuta.Trim() & "\TALVEBEX_Tools\Xml To Txt\Borradores\"

        Dim Rutadestino As String
        Dim linea As String = Nothing
        Rutadestino = Directorio_Guardado & archivoBorrador
        Try
            ' Borra el archivo, si existe
            If File.Exists(Rutadestino) Then
                ' A draft from the same day for the same type and number is deleted outright, not
                ' sent to the recycle bin, and then rewritten.
                My.Computer.FileSystem.DeleteFile(Rutadestino, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
            End If
            Dim writer As New StreamWriter(Rutadestino)
            With frmXmlToTxt.dgvXml
                For i = 0 To .RowCount - 1
                    ' All 32 grid cells are joined with semicolons. Nothing cells become empty
                    ' text between separators, and amounts stay in their formatted currency text.
                    linea = .Rows(i).Cells(0).Value & ";" & .Rows(i).Cells(1).Value & ";" & .Rows(i).Cells(2).Value & ";" & .Rows(i).Cells(3).Value & ";" & .Rows(i).Cells(4).Value & ";" & .Rows(i).Cells(5).Value & ";" & .Rows(i).Cells(6).Value & ";" & .Rows(i).Cells(7).Value & ";" & .Rows(i).Cells(8).Value & ";" & .Rows(i).Cells(9).Value & ";" & .Rows(i).Cells(10).Value & ";" & .Rows(i).Cells(11).Value & ";" & .Rows(i).Cells(12).Value & ";" & .Rows(i).Cells(13).Value & ";" & .Rows(i).Cells(14).Value & ";" & .Rows(i).Cells(15).Value & ";" & .Rows(i).Cells(16).Value & ";" & .Rows(i).Cells(17).Value & ";" & .Rows(i).Cells(18).Value & ";" & .Rows(i).Cells(19).Value & ";" & .Rows(i).Cells(20).Value & ";" & .Rows(i).Cells(21).Value & ";" & .Rows(i).Cells(22).Value & ";" & .Rows(i).Cells(23).Value & ";" & .Rows(i).Cells(24).Value & ";" & .Rows(i).Cells(25).Value & ";" & .Rows(i).Cells(26).Value & ";" & .Rows(i).Cells(27).Value & ";" & .Rows(i).Cells(28).Value & ";" & .Rows(i).Cells(29).Value & ";" & .Rows(i).Cells(30).Value & ";" & .Rows(i).Cells(31).Value
                    writer.WriteLine(linea)
                Next
                MsgBox("Borrador generado exitosamente.")
            End With
            writer.Close()

        Catch ex As Exception
            MsgBox("Error:" + ex.Message, MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid and reloads it from the draft at rutaBorrador, one row per line.
    ''' </summary>
    Public Sub abrirBorrador()
        frmXmlToTxt.dgvXml.Rows.Clear()
        Dim line As String
        Dim reader As New StreamReader(rutaBorrador)
        Do While reader.EndOfStream = False
            line = reader.ReadLine()
            ' The pieces go into consecutive columns starting at 0, so each line's field order
            ' must match the grid's column order.
            Dim words As String() = line.Split(DELIMITADOR)
            frmXmlToTxt.dgvXml.Rows.Add(words)
        Loop
        reader.Close()

        ' This is the same clean-up as in extraerXml: empty cells become Nothing, non-positive
        ' amounts in columns 12–26 are cleared, and the remaining amounts are re-rendered as
        ' currency.
        For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
            For i = 0 To row.Cells.Count - 1
                If row.Cells(i).Value = "" Then
                    row.Cells(i).Value = Nothing
                ElseIf ((row.Cells(i).Value <> "") And row.Cells(i).ColumnIndex = 12 Or row.Cells(i).ColumnIndex = 14 Or row.Cells(i).ColumnIndex = 16 Or row.Cells(i).ColumnIndex = 18 Or row.Cells(i).ColumnIndex = 20 Or row.Cells(i).ColumnIndex = 22 Or row.Cells(i).ColumnIndex = 24 Or row.Cells(i).ColumnIndex = 26) Then
                    If CDec(row.Cells(i).Value.ToString) > 0 Then
                    Else
                        row.Cells(i).Value = Nothing
                    End If
                End If
                If (row.Cells(i).ColumnIndex = 12 Or row.Cells(i).ColumnIndex = 14 Or row.Cells(i).ColumnIndex = 16 Or row.Cells(i).ColumnIndex = 18 Or row.Cells(i).ColumnIndex = 20 Or row.Cells(i).ColumnIndex = 22 Or row.Cells(i).ColumnIndex = 24 Or row.Cells(i).ColumnIndex = 26) Then
                    If row.Cells(i).Value <> Nothing And row.Cells(i).Value <> "" Then
                        row.Cells(i).Value = (CDec(row.Cells(i).Value)).ToString("C")
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Totals the grid's amounts (column 12) by the payment code in column 31 and shows them in one
    ''' message. The fields it fills feed pdf_formasPago.
    ''' </summary>
    Public Sub reporte_formaPagos()
        'reiniciamos contadores
        contEfectivoCritico = 0
        contEfectivo = 0
        contCheque = 0
        contTranElect = 0
        contTarjetaCredi = 0
        contMonederoElect = 0
        contDineroElect = 0
        contVales = 0
        contTarjetaDeb = 0
        contTarjetaServ = 0
        contOtros = 0
        douTotalPagos = 0
        douEfectivoCritico = 0
        douEfectivo = 0
        douCheque = 0
        douTranElect = 0
        douTarjetaCredi = 0
        douMonederoElect = 0
        douDineroElect = 0
        douVales = 0
        douTarjetaDeb = 0
        douTarjetaServ = 0
        douOtros = 0

        Dim totalRow As String

        For i = 0 To frmXmlToTxt.dgvXml.Rows.Count - 1
            ' Cash matches code 01 or EFECTIVO in three casings (the 3.2 text form). Any other
            ' casing is not counted.
            If frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "01" Or frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "EFECTIVO" Or frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "Efectivo" Or frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "efectivo" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                ' Cash of 2000 or more is critical, and its row turns orange-red: 2500 counts as
                ' critical, while 1999.99 counts as plain cash. The cell text is converted to a
                ' number for the comparison and the sums.
                If totalRow >= 2000 Then
                    douTotalPagos += totalRow
                    douEfectivoCritico += totalRow
                    contEfectivoCritico += 1
                    frmXmlToTxt.dgvXml.Rows(i).DefaultCellStyle.BackColor = Color.OrangeRed
                Else
                    douTotalPagos += totalRow
                    douEfectivo += totalRow
                    contEfectivo += 1
                End If

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "02" Then
                ' Codes 02, 03, 04, 05, 06, 08, 28, 29 and 99 each have their own bucket. Rows
                ' with any other value, or none, are left out of douTotalPagos.
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douCheque += totalRow
                contCheque += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "03" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douTranElect += totalRow
                contTranElect += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "04" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douTarjetaCredi += totalRow
                contTarjetaCredi += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "05" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douMonederoElect += totalRow
                contMonederoElect += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "06" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douDineroElect += totalRow
                contDineroElect += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "08" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douVales += totalRow
                contVales += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "28" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douTarjetaDeb += totalRow
                contTarjetaDeb += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "29" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douTarjetaServ += totalRow
                contTarjetaServ += 1

            ElseIf frmXmlToTxt.dgvXml.Rows(i).Cells(31).Value = "99" Then
                totalRow = frmXmlToTxt.dgvXml.Rows(i).Cells(12).Value
                douTotalPagos += totalRow
                douOtros += totalRow
                contOtros += 1
            End If
        Next
        ' The critical share is 100 × critical ÷ total in Double arithmetic: 3000 out of 10000
        ' prints 30. With nothing counted, it prints NaN instead of failing.
        MsgBox("Formas de pago:" & vbNewLine & vbNewLine & contEfectivo & " XML (Efectivo) con un Total: " & douEfectivo.ToString("C") & vbNewLine & contEfectivoCritico & " XML (Efectivo critico) con un Total: " & douEfectivoCritico.ToString("C") & " %" & (100 * douEfectivoCritico / douTotalPagos) & vbNewLine & contCheque & " XML (Cheque) con un Total: " & douCheque.ToString("C") & vbNewLine & contTranElect & " XML (Transferencia elect.) con un Total: " & douTranElect.ToString("C") & vbNewLine & contTarjetaCredi & " XML (Tarjeta de credito) con un Total: " & douTarjetaCredi.ToString("C") & vbNewLine & contMonederoElect & " XML (Monedero elect.) con un Total: " & douMonederoElect.ToString("C") & vbNewLine & contDineroElect & " XML (Dinero elect.) con un Total: " & douDineroElect.ToString("C") & vbNewLine & contVales & " XML (Vales de despensa) con un Total: " & douVales.ToString("C") & vbNewLine & contTarjetaDeb & " XML (Tarjeta de debito) con un Total: " & douTarjetaDeb.ToString("C") & vbNewLine & contTarjetaServ & " XML (Tarjeta de servicios) con un Total: " & douTarjetaServ.ToString("C") & vbNewLine & contOtros & " XML (Otros) con un Total: " & douOtros.ToString("C") & vbNewLine & "Total: " & douTotalPagos.ToString("C") & vbNewLine, MsgBoxStyle.Information, "Reporte formas de pago")
    End Sub

    ''' <summary>
    ''' Writes a letter-size PDF of the latest reporte_formaPagos totals and opens it. The PDF has a
    ''' pie of critical cash against everything else, then a table of the eleven buckets and the
    ''' total drawn at fixed coordinates. reporte_formaPagos must run first, or the fields hold
    ''' zeros or older totals.
    ''' </summary>
    Public Sub pdf_formasPago()
        Dim fs As FileStream
        ' Margins are left 30, right 30, top 100 and bottom 30 points. The 100-point top keeps
        ' flowing content below the header that EncabezadoReporte draws between y 710 and 767 on
        ' the 792-point page.
        Dim documento As New Document(iTextSharp.text.PageSize.LETTER, 30, 30, 100, 30)
        Dim pw As PdfWriter
        Dim cb As PdfContentByte
        Dim bf As BaseFont
        Dim bgCol As BaseColor
        Dim strRutaPdf As String = strRuta.Trim() & "\TALVEBEX_Tools\Xml To Txt\Reportes\formas de pago" & Format(Now(), "ddMMyyyy_HHmmss") & ".pdf"
        ' Creates the report file empty and closes it. The PdfWriter then opens strRutaPdf with
        ' FileMode.Create, which truncates it.
        fs = File.Create(strRuta.Trim() & "\TALVEBEX_Tools\Xml To Txt\Reportes\formas de pago" & Format(Now(), "ddMMyyyy_HHmmss") & ".pdf")
        fs.Close()
        'Creando y abriendo el documento.
        Try
            pw = PdfWriter.GetInstance(documento, New FileStream(strRutaPdf, FileMode.Create, FileAccess.Write, FileShare.None))
            Dim encabezado As New EncabezadoReporte
            ' The page event is attached before Open so that the first page also gets the header.
            pw.PageEvent = encabezado
            documento.Open()

            Dim memoryStreamImagen As New MemoryStream
            Dim ChartRevenue As New Chart
            'Limpia la grafica y establece la paleta a escoger
            With ChartRevenue
                .Legends.Clear()
                .Series.Clear()
                .ChartAreas.Clear()
                .Palette = ChartColorPalette.Bright
            End With

            'Declara las areas y serie donde se contendro el grafico
            Dim ChartArea1 As ChartArea = ChartRevenue.ChartAreas.Add("Reporte")

            Dim Series1 As Series = ChartRevenue.Series.Add("Formas de Pago")
            With Series1
                .ChartArea = ChartArea1.Name 'Vincula la serie al area
                .ChartType = DataVisualization.Charting.SeriesChartType.Pie
                ' The labels carry the rounded share: critical cash of 3000 out of 10000 gives
                ' "Critico % 30" and "Otros % 70", with slice values 3000 and 7000.
                .Points.AddXY("Critico %" & vbNewLine & Math.Round(douEfectivoCritico * 100 / douTotalPagos, 2), douEfectivoCritico)
                .Points.AddXY("Otros %" & vbNewLine & Math.Round((douTotalPagos - douEfectivoCritico) * 100 / douTotalPagos, 2), douTotalPagos - douEfectivoCritico)

            End With
            Dim Legend1 As Legend

            Legend1 = ChartRevenue.Legends.Add("Legends1")
            ' The chart is rendered to PNG in memory and the bytes are handed to iTextSharp as an
            ' image. It is added in the normal flow, directly under the top margin.
            ChartRevenue.SaveImage(memoryStreamImagen, ImageFormat.Png)
            Dim GraficaVentas As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(memoryStreamImagen.GetBuffer()) 'Genera la imagen a partir de Chart
            GraficaVentas.ScalePercent(100.0F) 'Porcentaje de escala 
            GraficaVentas.Alignment = iTextSharp.text.Image.ALIGN_CENTER

            documento.Add(GraficaVentas) 'Add grafica al doc

            ' From here on, text is drawn at absolute positions in points from the page's
            ' bottom-left corner, regardless of where the chart ended.
            cb = pw.DirectContent         'Se establece el canvas para dibujar y escribir en él.

            'Creando contenido en el documento.
            cb.BeginText()           'Inicio del texto al final se debe de poner el EndText.

            bf = iTextSharp.text.FontFactory.GetFont("Times-Italic", 12, iTextSharp.text.Font.NORMAL).BaseFont  'Se establece la fuente con la que se escribira en el documento.
            cb.SetFontAndSize(bf, 18)               'Se establece el tipo de la fuente
            cb.SetColorFill(New BaseColor(0, 74, 127))                'Se establece el color RGB de nuestra letra

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Tabla de Reporte", 240, 420, 0)

            bf = iTextSharp.text.FontFactory.GetFont("Times", 12, 1).BaseFont  'Se establece la fuente con la que se escribira en el documento.
            cb.SetFontAndSize(bf, 14)
            cb.SetColorFill(BaseColor.WHITE)               'Letras blancas negrita
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Forma de Pago", 200, 385, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Monto", 350, 385, 0)

            bf = iTextSharp.text.FontFactory.GetFont("Times-Italic", 12, iTextSharp.text.Font.NORMAL).BaseFont  'Se establece la fuente con la que se escribira en el documento.
            cb.SetFontAndSize(bf, 10)
            cb.SetColorFill(BaseColor.GRAY)
            ' Labels sit at x 200 and amounts at x 350, one row every 15 points from y 360 down to
            ' 210, with the total 30 points lower at 180.
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Efectivo", 200, 360, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douEfectivo.ToString("C"), 350, 360, 0)

            cb.SetColorFill(BaseColor.ORANGE)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Efectivo Critico", 200, 345, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douEfectivoCritico.ToString("C"), 350, 345, 0)

            cb.SetColorFill(BaseColor.GRAY)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Cheque", 200, 330, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douCheque.ToString("C"), 350, 330, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Transferencia Elect.", 200, 315, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douTranElect.ToString("C"), 350, 315, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Tarjeta de Crédito", 200, 300, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douTarjetaCredi.ToString("C"), 350, 300, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Monedero Elect.", 200, 285, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douMonederoElect.ToString("C"), 350, 285, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dinero Elect.", 200, 270, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douDineroElect.ToString("C"), 350, 270, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Vales de despensa", 200, 255, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douVales.ToString("C"), 350, 255, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Tarjeta de débito", 200, 240, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douTarjetaDeb.ToString("C"), 350, 240, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Tarjeta de serv.", 200, 225, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douTarjetaServ.ToString("C"), 350, 225, 0)

            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Otros", 200, 210, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douOtros.ToString("C"), 350, 210, 0)

            cb.SetFontAndSize(bf, 11)
            cb.SetColorFill(BaseColor.RED)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Total", 200, 180, 0)
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, douTotalPagos.ToString("C"), 350, 180, 0)

            'Figura 

            'PdfContentByte : define una area rectangular para escribir texto
            cb.SetColorStroke(New BaseColor(0, 74, 127))     '//se establece el color del borde de la tabla
            cb.SetColorFill(New BaseColor(0, 74, 127))
            bgCol = New BaseColor(0, 74, 127)
            ' The outline from (180,200) to (425,370) frames the bucket rows. The filled band from
            ' y 380 to 400 spans the header labels placed at y 385.
            cb.MoveTo(180, 200)      ' ' x , y
            cb.LineTo(425, 200)
            cb.LineTo(425, 370)
            cb.LineTo(180, 370)
            cb.ClosePathStroke()

            cb.MoveTo(180, 380)      ' ' x , y
            cb.LineTo(425, 380)
            cb.LineTo(425, 400)
            cb.LineTo(180, 400)
            cb.Fill()

            cb.EndText()             'Fin del texto.

            pw.Flush()               'Con esto se asegura que se escriba los bytes al documento.
            documento.Close()        'Cerrando el documento.

        Catch ex As Exception
            ' Any iTextSharp or chart failure is rethrown with the original message wrapped
            ' inside. The caller must handle it, and the file is not opened.
            Throw New Exception("Error al generar archivo PDF (" & ex.Message & ")")
        Finally
            cb = Nothing
            pw = Nothing
            documento = Nothing
        End Try
        ' Reached only on success. This program's Process class opens the PDF in the desktop
        ' viewer.
        Process.Start(strRutaPdf)
    End Sub
    Public Sub reactivarSistemas()
        Dim lector = New StreamReader(strRuta.Trim() & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
        Dim trimLector As String = ""

        trimLector = lector.ReadLine
        claveRegistro = trimLector.Trim
        ' clave is saved before the comparison below, so that comparison reads this same value
        ' back. CambiarUltimoUsuario refreshes appSettings, which makes the new value visible
        ' immediately.
        CambiarUltimoUsuario("clave", claveRegistro)

        trimLector = lector.ReadLine
        claveRegistro = trimLector.Trim
        Dim correoElectronico As String = claveRegistro

        trimLector = lector.ReadLine
        claveRegistro = trimLector.Trim
        Dim clave7 As String = claveRegistro

        ' Three rounds of Base64 decoding into ASCII. Invalid Base64 at any round throws, and
        ' nothing after it runs.
        Dim clave6 As String = New ASCIIEncoding().GetString(Convert.FromBase64String(clave7))
        Dim clave5 As String = New ASCIIEncoding().GetString(Convert.FromBase64String(clave6))
        Dim clave4 As String = New ASCIIEncoding().GetString(Convert.FromBase64String(clave5))

        ' The first decoded character must be a digit for CInt to succeed. Its text is then
        ' Base64-encoded three times and stored as the modulo setting.
        Dim modul3 = CInt(Mid(clave4, 1, 1))
        Dim clave2 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(modul3))

        Dim clave1 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(clave2))
        Dim modul2 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(clave1))

        CambiarUltimoUsuario("modulo", modul2)

        If Mid(clave4, 2, clave4.Length) = System.Configuration.ConfigurationManager.AppSettings("clave").ToString() Then
            ' The licence value is "Registrado" joined to the current Windows account name,
            ' Base64-encoded three times, so it is tied to that account.
            Dim licencia3 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes("Registrado" & WindowsIdentity.GetCurrent().Name))
            Dim licencia2 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(licencia3))
            Dim licencia1 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(licencia2))
            CambiarUltimoUsuario("licencia", licencia1)
            CambiarUltimoUsuario("correo", correoElectronico)

            MsgBox("Activacion Correcta, se reiniciara la aplicacion", MsgBoxStyle.Information, "Registro")
            ' Restarting reloads configuration, so the new licencia and correo settings take
            ' effect from startup.
            System.Windows.Forms.Application.Restart()
        ElseIf System.Configuration.ConfigurationManager.AppSettings("clave").ToString() = "" Then
            ' Reached when clave is empty and the decoded key has more than its first character.
            MsgBox("Favor de Enviar tus Datos para recibir la Clave de Activacion", MsgBoxStyle.Information, "Registro")
        Else
            MsgBox("Clave Incorrecta, Ingresa una Clave Valida", MsgBoxStyle.Exclamation, "Registro")
        End If
    End Sub
    ''' <summary>
    ''' Parses a fixed-width text report at ruta into grid rows. Each line is classified by its
    ''' content, in a fixed order: a separator (----), then Fecha, IVA, SUMAS, and finally lines
    ''' with both $ and -. Field positions are 1-based Mid offsets; the Fecha line supplies the date
    ''' at 123–142 and the policy number at 52–71.
    ''' </summary>
    Public Sub extraerPolizaCoi()
        Erase arrayDatos     'reiniciamos el array con cada vuelta
        ReDim arrayDatos(30)     'redimensionamos

        Dim archivo As String()
        archivo = IO.File.ReadAllLines(ruta)
        Dim returnValue As String

        For Each item In archivo
            ' Blank lines are skipped. Because the checks run in order, a line containing both
            ' ---- and IVA counts only as a separator.
            If item = String.Empty Then
            ElseIf item.Contains("----") Then
                '0 TipoRegistro
                arrayDatos(0) = "P"
                '2 Tipo Poliza
                Dim indextipoPoliza As Integer = frmXmlToTxt.cboTipoPoliza.SelectedIndex
                ' A ---- line ends a policy: the fixed header slots are filled from the combos,
                ' and everything gathered since the previous separator becomes one grid row.
                arrayDatos(2) = (indextipoPoliza + 1)
                '4 Clase
                arrayDatos(4) = "1"
                '5 Diario
                arrayDatos(5) = "0"
                '7 Sistema Origen
                arrayDatos(7) = "1"
                '8 Impresa
                arrayDatos(8) = frmXmlToTxt.cboPolizaImpresa.SelectedIndex
                '9 Ajuste
                arrayDatos(9) = frmXmlToTxt.cboPolizaAjuste.SelectedIndex

                ' Amounts go in as the raw text collected from the report; they are not
                ' currency-formatted or zero-cleared as in extraerXml.
                frmXmlToTxt.dgvXml.Rows.Add(arrayDatos(1), arrayDatos(2), arrayDatos(3), strRfcEmisor, strNombreEmisor, strRfcReceptor, strNombreReceptor, arrayDatos(10), strSerie, strFolio, arrayDatos(6), cuentaBanco, arrayDatos(19), cuentaImporte, arrayDatos(11), cuentaIva, arrayDatos(12), cuentaIsr, arrayDatos(13), cuentaIeps, arrayDatos(14), CuentaIvaRetencion, arrayDatos(15), CuentaIsrRetencion, arrayDatos(16), cuentaIepsRetencion, arrayDatos(17), arrayDatos(18), arrayDatos(20), frmXmlToTxt.cboTipoDoc.Text, numCuenta, metodoPago)
                '_______________________________________________________________________________________________________________________________________
                'reiniciando array
                Erase arrayDatos     'reiniciamos el array con cada vuelta
                ' Reset after each row so the next policy starts from empty slots and blank
                ' accounts.
                ReDim arrayDatos(30)     'redimensionamos

                cuentaImporte = ""
                cuentaBanco = ""
                cuentaIva = ""
                cuentaIsr = ""
                cuentaIeps = ""
                CuentaIvaRetencion = ""
                CuentaIsrRetencion = ""
                cuentaIepsRetencion = ""
                strNombreEmisor = ""
                strNombreReceptor = ""
                strRfcReceptor = ""
                strRfcEmisor = ""
                strSerie = ""
                strFolio = ""
                numCuenta = ""
                metodoPago = ""

            ElseIf item.Contains("Fecha") Then
                '1 Fecha
                arrayDatos(1) = Mid(item, 123, 20).Trim
                '3 Numero Poliza
                arrayDatos(3) = Mid(item, 52, 20).Trim
            ElseIf item.Contains("IVA") Then
                'Traslados
                '12 IVA
                returnValue = (Mid(item, 100, 20).Trim)
                ' IVA line: the amount at 100–119, with $ removed, goes to slot 12, replacing
                ' rather than adding. The account at 12–37 becomes cuentaIva.
                returnValue = Replace(returnValue, "$", "")
                arrayDatos(12) = returnValue
                'Cuenta Iva
                cuentaIva = Mid(item, 12, 26).Trim
            ElseIf item.Contains("SUMAS") Then
                'Total 19
                returnValue = (Mid(item, 120, 20).Trim)
                ' SUMAS line: the amount at 120–139, with $ removed, becomes the total in slot 19.
                returnValue = Replace(returnValue, "$", "")
                arrayDatos(19) = returnValue
            ElseIf item.Contains("$") Then
                ' Other money lines that contain a dash are account movements; the amount at
                ' 95–114 decides how each one is used.
                If item.Contains("-") Then
                    If item.Contains("IVA") Then
                    Else
                        ' A positive amount makes the line's account cuentaImporte. A zero amount
                        ' marks the bank line, whose name text is stored as strNombreEmisor.
                        If Replace(Mid(item, 95, 20), "$", "") > 0 Then
                            cuentaImporte = Mid(item, 12, 20).Trim
                            ' Positive amounts accumulate in slot 11: lines with 1000.00 and
                            ' 500.00 leave 1500. The description is overwritten each time, so the
                            ' last line's text is kept.
                            arrayDatos(11) = CDbl(arrayDatos(11)) + CDbl(Replace(Mid(item, 95, 20).Trim, "$", "").Trim)
                            arrayDatos(6) = Mid(item, 38, 50).Trim
                        Else
                            If Replace(Mid(item, 95, 20), "$", "") = 0 Then
                                cuentaBanco = Mid(item, 12, 20).Trim
                                strNombreEmisor = Mid(item, 38, 50).Trim
                            End If
                        End If
                    End If
                End If
            Else

            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets an existing appSettings key in the application's config file and saves it. The key must
    ''' already be present; otherwise Settings(setName) is Nothing and assigning Value throws.
    ''' </summary>
    Private Sub CambiarUltimoUsuario(ByVal setName As String, ByVal usuario As String)
        ' ConfigurationManager resolves to this program's class, which passes OpenExeConfiguration
        ' through to the framework. ConfigurationUserLevel.None selects the config beside the
        ' executable, not a per-user file.
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        config.AppSettings.Settings(setName).Value = usuario
        config.Save(ConfigurationSaveMode.Modified)
        ' Goes through this program's RefreshSection, which also clears Mono's cached
        ' configuration, so the next AppSettings read returns the saved value without a restart.
        ConfigurationManager.RefreshSection("appSettings")
    End Sub

    ''' <summary>
    ''' Page event used by pdf_formasPago: it draws the REPORTE title and the logo at the top of
    ''' every page.
    ''' </summary>
    Public Class EncabezadoReporte
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        ''' <summary>
        ''' Called as each page starts. The drawing is absolute and falls inside the 100-point top
        ''' margin set on the document.
        ''' </summary>
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            Dim cb As iTextSharp.text.pdf.PdfContentByte
            Dim bf As BaseFont
            cb = writer.DirectContent

            cb.BeginText()

            bf = iTextSharp.text.FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.NORMAL).BaseFont  'Se establece la fuente con la que se escribira en el documento.
            cb.SetFontAndSize(bf, 18)               'Se establece el tipo de la fuente
            cb.SetColorFill(BaseColor.BLACK)                'Se establece el color RGB de nuestra letra

            'Mandando el texto a nuestro pdf y estableciendo su posición.
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "REPORTE", 300, 735, 0)

            cb.EndText()  'Fin del texto.
            Dim LogoImage As iTextSharp.text.Image
            ' The logo resource is converted to a byte array with ImageConverter, and iTextSharp
            ' builds its image from those bytes.
            LogoImage = iTextSharp.text.Image.GetInstance(CType(New ImageConverter().ConvertTo(My.Resources.talvebexNombre, GetType(Byte())), Byte()))
            ' Placed at x 50, y 710 and stretched to 200 × 57 points, so it spans y 710–767, to
            ' the left of the title at x 300, y 735.
            LogoImage.SetAbsolutePosition(50, 710)
            LogoImage.ScaleAbsoluteWidth(200.0F)
            LogoImage.ScaleAbsoluteHeight(57.0F)

            'Agregando la imagen al documento.
            document.Add(LogoImage)
        End Sub

    End Class

End Module
