' Turns a stamped CFDI invoice XML of version 3.2 or 3.3 into a letter-size PDF, drawn with
' iTextSharp at absolute coordinates. GeneraPDFTimbrado first loads the file into an XmlDocument
' for direct attribute lookups. It then streams the same file three more times with XmlTextReader:
' once to add up transferred taxes, once to add up withheld taxes and once to lay out the item
' rows. Header values, tax totals and the version are kept in module fields. Porcentaje reads
' those fields for the tax labels, and PieDePaginaCfdi reads the version to print a footer as each
' page closes. PrecioLetra and CantidadLetra turn the invoice total into Spanish words for the
' amount box.
Imports System.IO
Imports System.Xml
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySql.Data.MySqlClient
Imports System.Configuration
Imports System.Resources
Imports System.Reflection
''' <summary>
''' Every field below is shared module state, so two calls running at the same time would read and
''' overwrite the same values. GeneraPDFTimbrado clears the text fields and most amounts when it
''' starts, and clears the four tax totals again before each summing pass.
''' </summary>
Module modXmlToPdf
    ''' <summary>
    ''' pathFolder, NombreXml and pathArchivo must be set by the caller before GeneraPDFTimbrado.
    ''' strPlantilla and rutaLogo are overwritten from app settings on each run. version is also
    ''' read by PieDePaginaCfdi while pages are closed.
    ''' </summary>
    Public pathFolder As String
    ''' <summary>
    ''' Base name of the output file, with the extension added when the path is built. "F123" gives
    ''' F123.pdf in pathFolder, while "F123.xml" would give F123.xml.pdf. An existing file with that
    ''' name is replaced.
    ''' </summary>
    Public NombreXml As String
    ''' <summary>
    ''' Full path of the XML to render. Whether this file exists decides if anything is generated at
    ''' all. It is opened four times (one XmlDocument load and three XmlTextReader passes), and its
    ''' folder is where the optional codigo.jpg image is looked for.
    ''' </summary>
    Public pathArchivo As String
    ''' <summary>
    ''' Compared exactly, and case-sensitively, with AZUL, VERDE, ROJA and AMARILLA. Any other value
    ''' sets no stroke or fill colour, so outlines and bars use the content's current colours, and
    ''' vColor keeps the blue it is given where it is declared.
    ''' </summary>
    Public strPlantilla As String
    ''' <summary>
    ''' An empty string skips the logo. A path that cannot be loaded as an image is caught, and the
    ''' PDF is also produced without a logo.
    ''' </summary>
    Public rutaLogo As String
    ''' <summary>
    ''' Holds the value read from the root element. If it is neither "3.2" nor "3.3", the generator
    ''' draws nothing and creates no file, and the footer handler draws nothing either.
    ''' </summary>
    Public version As String
    Public vEmpresaEmisor As String 'Nombre Empresa
    Public vRfcEmisor As String 'Rfc Emisor
    ''' <summary>
    ''' The emitter address fields are filled only in the 3.2 branch, from cfdi:DomicilioFiscal.
    ''' Under 3.3 they stay empty, so the address lines print only their separating spaces.
    ''' </summary>
    Public vCpEmisor As String 'Cp de la Empresa Emisora
    Public vCalleEmisor As String 'Calle del Emisor
    Public vEstadoEmisor As String 'Estado de la Empresa
    Public vMunicipioEmisor As String 'Municipio de la Empresa
    Public vPaisEmisor As String 'Pais de la Empresa
    Public vColoniaEmisor As String 'Colonia de la Empresa
    Public vLocalidadEmisor As String 'Localidad de la Empresa
    Public vNoIntEmisor As String 'Numero Interior de la Empresa
    Public vNoExtEmisor As String 'Numero Exterior de la Empresa
    ''' <summary>
    ''' Filled only by the 3.3 branch, from the Emisor RegimenFiscal attribute. The 3.2 branch reads
    ''' its regime straight from the document at drawing time instead.
    ''' </summary>
    Public vRegimen As String 'Régimen fiscal
    Public vEmpresaReceptor As String 'Nombre de la Empresa
    Public vRfcReceptor As String 'Rfc del Receptor
    ''' <summary>
    ''' Receiver address fields come from cfdi:Domicilio and, like the emitter ones, are filled only
    ''' for 3.2. vNoIntReceptor is read, but the receiver street line prints only the street and the
    ''' exterior number.
    ''' </summary>
    Public vCpReceptor As String 'Cp de la Empresa Receptora
    Public vCalleReceptor As String 'Calle del Receptor
    Public vEstadoReceptor As String 'Estado de la Empresa del receptor
    Public vMunicipioReceptor As String 'Municipio de la Empresa del Receptor
    Public vPaisReceptor As String 'Pais de la Empresa del Receptor
    Public vColoniaReceptor As String 'Colonia de la Empresa del Receptor
    Public vLocalidadReceptor As String 'Localidad de la Empresa del Receptor
    Public vNoIntReceptor As String 'Numero Interior de la Empresa del Receptor
    Public vNoExtReceptor As String 'Numero Exterior de la Empresa del Receptor
    ''' <summary>
    ''' Filled only by the 3.3 branch, from the Receptor UsoCFDI attribute.
    ''' </summary>
    Public vUsoCfdi As String
    ''' <summary>
    ''' Sum of the transferred IVA amounts. Together with vIEPS it is added into the printed total
    ''' and passed to Porcentaje to build its label.
    ''' </summary>
    Public vIVA As Decimal
    ''' <summary>
    ''' Sums of withheld IVA and withheld ISR from the Retencion pass. Both are subtracted in the
    ''' printed total: subtotal 1000, IVA 160 and withheld ISR 100 give 1060.
    ''' </summary>
    Public vIVARetenido As Decimal
    Public vIEPS As Decimal
    Public vISRRetenido As Decimal
    ''' <summary>
    ''' Taken from the root element's attributes by implicit string-to-Decimal conversion, and only
    ''' assigned when the attribute is present. vSubTotal minus vDescuento is the base that
    ''' Porcentaje divides by.
    ''' </summary>
    Public vSubTotal As Decimal
    Public vDescuento As Decimal
    ''' <summary>
    ''' The document's own total. The total printed on the PDF is recomputed from its parts rather
    ''' than taken from this value.
    ''' </summary>
    Public vTotal As Decimal
    ''' <summary>
    ''' Shown as plain CStr text in the amount box. When the attribute is absent it stays 0 and
    ''' prints as 0.
    ''' </summary>
    Public vTipoCambio As Decimal
    ''' <summary>
    ''' The total in words from PrecioLetra. For example, 1160.50 becomes "MIL CIENTO SESENTA PESOS
    ''' 50/100 M.N.". It stays "0" when the conversion fails.
    ''' </summary>
    Public vCantidad As String
    Public vCadenaCBB As String
    ''' <summary>
    ''' Both version branches run the same sequence with different attribute names. They read header
    ''' values, sum taxes in two reader passes and create the file. Next they draw the fixed header
    ''' boxes and the SAT seal, then lay out item rows with page breaks. Last they place the totals
    ''' and the certification block, each on the current page when the cursor leaves room and on a
    ''' new page otherwise. A failure inside a branch is rethrown as a plain Exception wrapping the
    ''' original message. A missing file only shows a message box and returns normally.
    ''' </summary>
    Public Sub GeneraPDFTimbrado()
        Dim doc As XmlDocument = New XmlDocument()
        ' File.Exists returns False for an empty or null path as well as for a missing file, so an
        ' unset pathArchivo ends up in the message-box branch.
        If System.IO.File.Exists(pathArchivo) = True Then
            ' Letter size with all four margins at zero. Every position below is in points from
            ' the lower-left corner of a 612 by 792 page, and y values shrink going down the page.
            Dim mi_pdf As Document = New Document(PageSize.LETTER, 0, 0, 0, 0)
            Dim salida_pdf As PdfWriter
            Dim Caja_pdf As iTextSharp.text.pdf.PdfContentByte
            Dim Fuente As iTextSharp.text.pdf.BaseFont
            Dim Logo_Emisor As Image
            Dim displayCode As Image
            ' Accent colour for the solid bars drawn later. The template choice overwrites it, and
            ' this blue remains when the template name matches none of the four.
            Dim vColor As New BaseColor(0, 74, 127)
            ' Yaux is the main vertical cursor and Yfact a second one used for multi-line text and
            ' box tops. Both are reassigned many times, and each box is placed relative to
            ' whichever one was set last.
            Dim Yaux As Integer
            Dim Yfact As Integer
            ' Reused as the number of wrapped lines for each long string. The count is worked out
            ' from the string's length divided by the slice width.
            Dim veces As Integer
            ' Holds the current slice of each wrapped string. Indices 0 to 20 give 21 slots,
            ' addressed by the loop counter i.
            Dim Reng(0 To 20) As String
            Dim i As Integer
            Dim Cadena As String = ""
            Dim vImpuesto As String
            Dim vImporte As String
            Dim vConcepto As Decimal
            ' Clearing the shared fields keeps header text from an earlier call out of this PDF
            ' when the new XML lacks an attribute, because each lookup below only assigns when it
            ' succeeds.
            vDescuento = 0.00
            vTotal = 0.00
            vTipoCambio = 0.0
            ' vCantidad and Cadena are strings, so these assignments store the text "0". That text
            ' is what gets printed if the amount in words or the cadena original cannot be built.
            vCantidad = 0
            Cadena = 0
            vEmpresaEmisor = ""
            vRfcEmisor = ""
            vCpEmisor = ""
            vCalleEmisor = ""
            vEstadoEmisor = ""
            vMunicipioEmisor = ""
            vPaisEmisor = ""
            vColoniaEmisor = ""
            vLocalidadEmisor = ""
            vNoIntEmisor = ""
            vNoExtEmisor = ""
            vRegimen = ""
            vEmpresaReceptor = ""
            vRfcReceptor = ""
            vCpReceptor = ""
            vCalleReceptor = ""
            vEstadoReceptor = ""
            vMunicipioReceptor = ""
            vPaisReceptor = ""
            vColoniaReceptor = ""
            vLocalidadReceptor = ""
            vNoIntReceptor = ""
            vNoExtReceptor = ""
            vUsoCfdi = ""
            version = ""
            ' Abre el archivo XML.
            Dim reader As XmlTextReader = New XmlTextReader(pathArchivo)
            ' With no resolver, the reader does not fetch external DTDs or entities named in the
            ' file. Each later reader repeats this setting.
            reader.XmlResolver = Nothing
            ' The whole file is also parsed into doc, whose indexer returns the first child
            ' element with the given qualified name. A missing element yields Nothing, so chained
            ' lookups throw NullReferenceException, which the many empty Catch blocks below
            ' absorb.
            doc.Load(pathArchivo)
            Try
                ' XML attribute names are case-sensitive: 3.2 files use "version" and 3.3 files
                ' use "Version". Both are tried, and a failed lookup leaves the earlier value, so
                ' version stays "" when neither attribute exists.
                version = doc("cfdi:Comprobante").Attributes("version").Value
            Catch ex As Exception
            End Try
            Try
                version = doc("cfdi:Comprobante").Attributes("Version").Value
            Catch ex As Exception
            End Try
            ' Only "3.2" and "3.3" are handled. Any other value falls through both branches, and
            ' the method ends without writing a PDF or raising anything.
            If version = "3.2" Then
                ' The outer Try is there for its Finally, which drops the local PDF references
                ' whether the inner block succeeds or throws.
                Try
                    Try
                        Try
                            ' The attribute text is converted to Decimal on the way into
                            ' PrecioLetra. A missing total, text that does not parse, or an amount
                            ' too large for Int32 inside PrecioLetra all end in the empty Catch
                            ' and leave vCantidad as "0".
                            vCantidad = PrecioLetra(doc("cfdi:Comprobante").Attributes("total").Value)
                        Catch ex As Exception
                        End Try
                        Try
                            ' Builds the printed cadena original as fields separated by the │
                            ' character, opening and closing with two of them. The fields are a
                            ' fixed 1.0, then UUID, FechaTimbrado, the document sello and
                            ' noCertificadoSAT. If the timbre or any of these attributes is
                            ' missing, the whole string is dropped and Cadena keeps "0".
                            Cadena = "││" + "1.0" + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value + "│" + doc("cfdi:Comprobante").Attributes("sello").Value + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("noCertificadoSAT").Value + "││"
                        Catch ex As Exception
                        End Try
                        ' AppSettings returns Nothing for a missing key, and calling ToString on
                        ' Nothing throws. That exception reaches the Catch below, so both the
                        ' plantilla and rutaLogo keys must be present for any PDF to be produced.
                        strPlantilla = ConfigurationManager.AppSettings("plantilla").ToString
                        rutaLogo = ConfigurationManager.AppSettings("rutaLogo").ToString
                        Try
                            ' Each attribute sits in its own Try, so one absent attribute leaves
                            ' only that field empty while the others are still read.
                            vEmpresaEmisor = doc("cfdi:Comprobante")("cfdi:Emisor").Attributes("nombre").Value 'Nombre Empresa
                        Catch ex As Exception

                        End Try
                        Try
                            vRfcEmisor = doc("cfdi:Comprobante")("cfdi:Emisor").Attributes("rfc").Value 'Rfc Emisor
                        Catch ex As Exception

                        End Try
                        Try
                            ' All emitter address fields hang off cfdi:DomicilioFiscal. If that
                            ' element is absent, each of these lookups fails on its own and the
                            ' address prints as blanks.
                            vCpEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("codigoPostal").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vCalleEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("calle").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vEstadoEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("estado").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vMunicipioEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("municipio").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vPaisEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("pais").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vColoniaEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("colonia").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vLocalidadEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("localidad").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vNoExtEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("noExterior").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vNoIntEmisor = doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:DomicilioFiscal").Attributes("noInterior").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vEmpresaReceptor = doc("cfdi:Comprobante")("cfdi:Receptor").Attributes("nombre").Value 'Nombre Empresa
                        Catch ex As Exception

                        End Try
                        Try
                            vRfcReceptor = doc("cfdi:Comprobante")("cfdi:Receptor").Attributes("rfc").Value 'Rfc Receptor
                        Catch ex As Exception

                        End Try
                        Try
                            ' Receiver address fields come from cfdi:Domicilio under cfdi:Receptor
                            ' and behave the same way when that element is missing.
                            vCpReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("codigoPostal").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vCalleReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("calle").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vEstadoReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("estado").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vMunicipioReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("municipio").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vPaisReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("pais").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vColoniaReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("colonia").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vLocalidadReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("localidad").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vNoExtReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("noExterior").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vNoIntReceptor = doc("cfdi:Comprobante")("cfdi:Receptor")("cfdi:Domicilio").Attributes("noInterior").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vSubTotal = doc("cfdi:Comprobante").Attributes("subTotal").Value
                        Catch ex As Exception

                        End Try
                        Try
                            ' An absent descuento leaves the zero set at the start, so no discount
                            ' is applied in the printed totals.
                            vDescuento = doc("cfdi:Comprobante").Attributes("descuento").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vTotal = doc("cfdi:Comprobante").Attributes("total").Value
                        Catch ex As Exception

                        End Try
                        Try
                            ' Without a tipoCambio attribute the rate stays 0 and is printed as
                            ' "(Tipo de Cambio: 0)".
                            vTipoCambio = doc("cfdi:Comprobante").Attributes("tipoCambio").Value
                        Catch ex As Exception

                        End Try
                        ' Per-pass accumulators. vImporte is a String holding the raw attribute
                        ' text, so assigning 0 stores "0", which CDec later turns back into zero.
                        vImpuesto = ""
                        vImporte = 0
                        vIVA = 0.00
                        vIEPS = 0.00
                        ' This reader was opened above but not read yet, because doc.Load read the
                        ' file on its own. So this pass starts at the top of the document. It
                        ' visits every cfdi:Traslado in document order and adds each importe to
                        ' vIVA or vIEPS, so an invoice with several rates of a tax gets their sum.
                        While reader.Read
                            Select Case reader.NodeType
                                Case XmlNodeType.Element
                                    ' reader.Name is the prefixed name as written in the file, so
                                    ' this match depends on the cfdi prefix being used, just as
                                    ' the doc lookups above do.
                                    If reader.Name = "cfdi:Traslado" Then
                                        If reader.HasAttributes Then
                                            vImporte = 0
                                            ' MoveToNextAttribute walks the element's attributes
                                            ' in file order and returns False after the last one,
                                            ' leaving the reader on that attribute. The next Read
                                            ' then moves on to the following node.
                                            While reader.MoveToNextAttribute
                                                If reader.Name = "impuesto" Then
                                                    vImpuesto = reader.Value
                                                End If
                                                If reader.Name = "importe" Then
                                                    vImporte = reader.Value
                                                End If
                                            End While
                                            ' vImporte is cleared for each element, so a Traslado
                                            ' without importe adds 0. ISR transfers are skipped.
                                            If vImpuesto = "IVA" Then
                                                ' CDec parses the importe text. A value that does
                                                ' not parse throws and ends the whole PDF generation
                                                ' through the outer Catch, because this pass has no
                                                ' Try of its own.
                                                vIVA += CDec(vImporte)
                                            ElseIf vImpuesto = "ISR" Then
                                                ' This Continue targets the enclosing While
                                                ' reader.Read loop, so it only jumps to the next
                                                ' node, which is the same as falling through.
                                                Continue While
                                            ElseIf vImpuesto = "IEPS" Then
                                                vIEPS += CDec(vImporte)
                                            End If
                                        End If
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                            End Select
                        End While
                        ' XmlTextReader only moves forward, so the Retencion pass needs a new
                        ' reader over the same file. Closing this one first releases its file
                        ' handle.
                        reader.Close()
                        vImpuesto = ""
                        vImporte = 0
                        vIVARetenido = 0.00
                        vISRRetenido = 0.00
                        reader = New XmlTextReader(pathArchivo)
                        reader.XmlResolver = Nothing
                        While reader.Read
                            Select Case reader.NodeType
                                Case XmlNodeType.Element
                                    ' In the 3.2 branch, Retencion elements are matched at any
                                    ' depth, so every one in the document is counted wherever it
                                    ' is nested.
                                    If reader.Name = "cfdi:Retencion" Then
                                        If reader.HasAttributes Then
                                            vImporte = 0
                                            While reader.MoveToNextAttribute
                                                If reader.Name = "impuesto" Then
                                                    vImpuesto = reader.Value
                                                End If
                                                If reader.Name = "importe" Then
                                                    vImporte = reader.Value
                                                End If
                                            End While
                                            ' Like the Traslado pass, the Retenciones of each tax
                                            ' are added up. IEPS withholdings are not kept.
                                            If vImpuesto = "IVA" Then
                                                vIVARetenido += CDec(vImporte)
                                            ElseIf vImpuesto = "ISR" Then
                                                ' Two ISR withholdings with importe 100 and 50 leave
                                                ' vISRRetenido at 150.
                                                vISRRetenido += CDec(vImporte)
                                            ElseIf vImpuesto = "IEPS" Then
                                                Continue While
                                            End If
                                        End If
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                            End Select
                        End While
                        reader.Close()
                        ' Crea documento PDF y demás configuraciones iniciales.
                        ' Graba el archivo PDF en el mismo directorio donde se encontró el XML.
                        Dim FileStream As System.IO.FileStream = System.IO.File.Create(pathFolder + "\" + NombreXml + ".pdf")
                        FileStream.Close()
                        ' PdfWriter binds the document to this stream. mi_pdf.Close at the end
                        ' writes the remaining PDF structure and, with iTextSharp's default
                        ' settings, closes the stream too.
                        salida_pdf = PdfWriter.GetInstance(mi_pdf, New System.IO.FileStream(pathFolder + "\" + NombreXml + ".pdf", System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None))
                        ' The page event is attached before Open, so OnEndPage runs for every
                        ' page, including the first, each time a page is finished by NewPage or by
                        ' Close.
                        Dim piePagina As PieDePaginaCfdi = New PieDePaginaCfdi()
                        salida_pdf.PageEvent = piePagina
                        mi_pdf.Open()
                        ' DirectContent is the writer's absolute-position layer. Every box, line
                        ' and text below is drawn here rather than through document flow; only the
                        ' two images are added with mi_pdf.Add.
                        Caja_pdf = salida_pdf.DirectContent
                        mi_pdf.NewPage()
                        ' Dibuja un cuadrado en blanco que encierra
                        ' la información de la empresa, cliente y datos de factura
                        Caja_pdf.BeginText()
                        ' The stroke colour is used for the outlined boxes and the fill colour for
                        ' the solid bars. The choice is kept in vColor because fills are later
                        ' switched to black or white for text and must be restored.
                        If strPlantilla = "AZUL" Then
                            Caja_pdf.SetColorStroke(New BaseColor(0, 74, 127))
                            Caja_pdf.SetColorFill(New BaseColor(0, 74, 127))
                            vColor = New BaseColor(0, 74, 127)
                        ElseIf strPlantilla = "VERDE" Then
                            Caja_pdf.SetColorStroke(New BaseColor(0, 127, 14))
                            Caja_pdf.SetColorFill(New BaseColor(0, 127, 14))
                            vColor = New BaseColor(0, 127, 14)
                        ElseIf strPlantilla = "ROJA" Then
                            Caja_pdf.SetColorStroke(New BaseColor(127, 0, 0))
                            Caja_pdf.SetColorFill(New BaseColor(127, 0, 0))
                            vColor = New BaseColor(127, 0, 0)
                        ElseIf strPlantilla = "AMARILLA" Then
                            Caja_pdf.SetColorStroke(New BaseColor(255, 216, 0))
                            Caja_pdf.SetColorFill(New BaseColor(255, 216, 0))
                            vColor = New BaseColor(255, 216, 0)
                        End If
                        ' Outline of the header box, 275 points wide and 165 high, spanning x 295
                        ' to 570 and y 585 to 750. The emitter and receiver text lines are placed
                        ' inside it.
                        Caja_pdf.MoveTo(295, 585)
                        Caja_pdf.LineTo(570, 585)
                        Caja_pdf.LineTo(570, 750)
                        Caja_pdf.LineTo(295, 750)
                        Caja_pdf.ClosePathStroke()
                        ' Linea Cuadro CFDi
                        Caja_pdf.MoveTo(297, 655)
                        Caja_pdf.LineTo(390, 655)
                        Caja_pdf.LineTo(390, 685)
                        Caja_pdf.LineTo(297, 685)
                        Caja_pdf.Fill()
                        ' Linea Datos Empresa
                        Caja_pdf.MoveTo(40, 660)
                        Caja_pdf.LineTo(190, 660)
                        Caja_pdf.LineTo(190, 675)
                        Caja_pdf.LineTo(40, 675)
                        Caja_pdf.Fill()
                        ' Outline of the item heading band, 530 by 20, from y 555 to 575. The
                        ' column titles are written inside it at y 562, and the first item row
                        ' starts below it at 540.
                        Caja_pdf.MoveTo(40, 555)
                        Caja_pdf.LineTo(570, 555)
                        Caja_pdf.LineTo(570, 575)
                        Caja_pdf.LineTo(40, 575)
                        Caja_pdf.ClosePathStroke()

                        ' Optional image codigo.jpg in the XML's folder. When the file is absent
                        ' nothing is drawn. When present it is stretched to 92 × 92 points with its
                        ' lower-left corner at (195, 583).
                        If File.Exists(Path.GetDirectoryName(pathArchivo) + "\codigo.jpg") Then
                            displayCode = Image.GetInstance(Path.GetDirectoryName(pathArchivo) + "\codigo.jpg")
                            displayCode.SetAbsolutePosition(195, 583)
                            displayCode.ScaleAbsoluteWidth(92)
                            displayCode.ScaleAbsoluteHeight(92)
                            mi_pdf.Add(displayCode)
                        End If
                        ' logo
                        Try
                            ' ScaleToFit keeps the image's proportions within 240 by 100 points,
                            ' so with its lower-left corner at (40, 680) the logo reaches at most
                            ' y 780. Any error while loading the image is swallowed and the page
                            ' continues without it.
                            If rutaLogo <> "" Then
                                Logo_Emisor = Image.GetInstance(rutaLogo)
                                Logo_Emisor.SetAbsolutePosition(40, 680)
                                Logo_Emisor.ScaleToFit(240, 100)
                                mi_pdf.Add(Logo_Emisor)
                            End If
                        Catch ex As Exception
                        End Try
                        ' The 12 passed to GetFont has no effect on the output, because only the
                        ' BaseFont is kept and SetFontAndSize sets the real size. Style 0 is
                        ' regular and 1 is bold in these calls.
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        ' In ShowTextAligned, alignment 0 is left and 2 is right, and the last
                        ' argument is the rotation. The five emitter lines step down 12 points,
                        ' from y 740 to 692, inside the header box; empty fields still leave their
                        ' separating spaces.
                        Caja_pdf.ShowTextAligned(0, vEmpresaEmisor, 300, 740, 0)
                        Caja_pdf.ShowTextAligned(0, vCalleEmisor + " " + vNoExtEmisor + " " + vNoIntEmisor, 300, 728, 0)
                        Caja_pdf.ShowTextAligned(0, vColoniaEmisor, 300, 716, 0)
                        Caja_pdf.ShowTextAligned(0, vEstadoEmisor + " " + vMunicipioEmisor + " " + vCpEmisor, 300, 704, 0)
                        Caja_pdf.ShowTextAligned(0, "RFC EMISOR: " + vRfcEmisor, 300, 692, 0)

                        'Lugar, fecha y hora de emisión
                        Caja_pdf.ShowTextAligned(0, vEstadoEmisor + " " + Replace(doc("cfdi:Comprobante").Attributes("fecha").Value, "T", " "), 395, 667, 0)

                        ' Receiver lines use the same 12-point spacing, from y 645 down to 597,
                        ' just above the box's bottom edge at 585.
                        Caja_pdf.ShowTextAligned(0, vEmpresaReceptor, 300, 645, 0)
                        Caja_pdf.ShowTextAligned(0, vCalleReceptor + " " + vNoExtReceptor, 300, 633, 0)
                        Caja_pdf.ShowTextAligned(0, vColoniaReceptor, 300, 621, 0)
                        Caja_pdf.ShowTextAligned(0, vEstadoReceptor + " " + vMunicipioReceptor + " " + vCpReceptor, 300, 609, 0)
                        Caja_pdf.ShowTextAligned(0, "RFC RECEPTOR: " + vRfcReceptor, 300, 597, 0)
                        ' Información del Documento Electrónico
                        Try
                            ' The UUID line at y 777 sits above the header box, which tops out at
                            ' 750. Without a timbre it is simply left out.
                            Caja_pdf.ShowTextAligned(0, "Folio Fiscal: " + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value, 300, 777, 0)
                        Catch ex As Exception
                        End Try
                        Try
                            Dim vtipoCom As String
                            vtipoCom = doc("cfdi:Comprobante").Attributes("tipoDeComprobante").Value
                            ' The title depends on tipoDeComprobante: egreso prints an NC_ prefix,
                            ' ingreso the invoice title, and traslado nothing. Mid takes the first
                            ' four characters of the emitter RFC, so an RFC starting ABCD with
                            ' folio 57 prints FACTURA_ABCD 57. A missing folio skips the title
                            ' line.
                            If vtipoCom = "egreso" Then
                                Caja_pdf.ShowTextAligned(0, "NC_" + Mid(vRfcEmisor, 1, 4) + " " + doc("cfdi:Comprobante").Attributes("folio").Value, 300, 765, 0)
                            ElseIf vtipoCom = "ingreso" Then
                                Caja_pdf.ShowTextAligned(0, "Factura Electronica (CFDI) FACTURA_" + Mid(vRfcEmisor, 1, 4) + " " + doc("cfdi:Comprobante").Attributes("folio").Value, 300, 765, 0)
                            ElseIf vtipoCom = "traslado" Then
                            End If
                        Catch ex As Exception
                        End Try
                        ' Bold labels drawn in white so they read on the coloured bars drawn
                        ' earlier.
                        Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 10)
                        Caja_pdf.SetColorFill(BaseColor.WHITE)
                        Caja_pdf.ShowTextAligned(0, "Lugar, Fecha y", 298, 671, 0)
                        Caja_pdf.ShowTextAligned(0, "Hora de Emisión:", 298, 660, 0)
                        Caja_pdf.ShowTextAligned(0, "Sello del SAT", 60, 663, 0)
                        Try
                            ' veces is an Integer local that starts at 0, so without selloSAT the
                            ' seal loop below runs zero times.
                            veces = Len(doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("selloSAT").Value)
                        Catch ex As Exception
                        End Try
                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        ' Line count for 30-character slices. When the length is not a multiple of
                        ' 30, CInt(length / 30 + 1) is used: a 344-character seal gives 11.47 + 1,
                        ' which rounds to 12 lines, and an exact 330 gives 11. CInt rounds to the
                        ' nearest integer, so a remainder of 15 or more adds a final slice; Mid
                        ' returns an empty string past the end, and that slice draws nothing.
                        If veces Mod 30 > 0 Then
                            veces = CInt((veces / 30) + 1)
                        Else
                            veces = CInt(veces / 30)
                        End If
                        ' Seal lines start at y 650, just under the label bar, and step down 10
                        ' points each.
                        Yaux = 650
                        For i = 0 To veces - 1
                            Reng(i) = Mid(doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("selloSAT").Value, (1 + i * 30), 30)
                            Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                            Yaux = Yaux - 10
                        Next
                        ' Información de los conceptos facturados
                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        Caja_pdf.SetFontAndSize(Fuente, 10)
                        ' Column titles sit at x 45 for quantity, 75 for unit, 130 for
                        ' description, 455 for unit price and 530 for line total. The item values
                        ' are drawn at 50, 70, 130, 475 and 525.
                        Caja_pdf.ShowTextAligned(0, "Cant.", 45, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "Unidad", 75, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "Conceptos", 130, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "P. Unitario", 455, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "Total", 530, 562, 0)
                        ' The first item row, 22 points below the header text.
                        Yaux = 540
                        ' Courier is monospaced, so each 68-character description slice has a
                        ' fixed width. At 7 points a character is 4.2 points wide, giving about
                        ' 286 points from x 130 to about 416, clear of the unit price at 475.
                        Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 7)
                        ' Recupera los conceptos.
                        ' Conceptos cantidad, unidad de medida, descripcion, valor unitario, importe
                        Dim reader2 As XmlTextReader = New XmlTextReader(pathArchivo)
                        reader2.XmlResolver = Nothing
                        While reader2.Read
                            Select Case reader2.NodeType
                                Case XmlNodeType.Element
                                    If reader2.Name = "cfdi:Concepto" Then
                                        ' A row is only started above y 150; otherwise the page is
                                        ' ended and a new one begins with the cursor at 750. Font
                                        ' and fill are set again after NewPage because each page
                                        ' starts with a fresh graphics state.
                                        If Not Yaux > 150 Then
                                            Caja_pdf.EndText()
                                            mi_pdf.NewPage()
                                            Yaux = 750
                                            Caja_pdf.BeginText()
                                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                                            Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                                            Caja_pdf.SetFontAndSize(Fuente, 7)
                                        End If
                                        ' Values are drawn in the order their attributes appear in
                                        ' the element, each at the cursor's current y. A
                                        ' multi-line descripcion lowers Yaux, so attributes that
                                        ' come after it in the element are drawn at the lowered
                                        ' position.
                                        If reader2.HasAttributes Then
                                            While reader2.MoveToNextAttribute
                                                If reader2.Name = "cantidad" Then
                                                    Caja_pdf.ShowTextAligned(0, reader2.Value, 50, Yaux, 0)
                                                ElseIf reader2.Name = "unidad" Then
                                                    Caja_pdf.ShowTextAligned(0, reader2.Value, 70, Yaux, 0)
                                                ElseIf reader2.Name = "descripcion" Then
                                                    ' The line count uses the trimmed length, but the
                                                    ' slices are cut from the untrimmed value, and each
                                                    ' slice is trimmed before drawing.
                                                    veces = Len(reader2.Value.Trim)
                                                    ' Same count rule as the seal, with 68 characters
                                                    ' per line. A 150-character description gives
                                                    ' CInt(2.21 + 1) = 3 lines, drawn at the row's y,
                                                    ' then 10 lower and 20 lower.
                                                    If veces Mod 68 > 0 Then
                                                        veces = CInt((veces / 68) + 1)
                                                    Else
                                                        veces = CInt(veces / 68)
                                                    End If
                                                    ' Yfact tracks the description's own line position,
                                                    ' and Yaux follows it so the next row starts below
                                                    ' the last line. For a three-line description both
                                                    ' end 30 points below where the row began.
                                                    Yfact = Yaux
                                                    For i = 0 To veces - 1
                                                        ' A long description can reach the bottom limit
                                                        ' part-way through. The remaining slices then
                                                        ' continue at the top of a new page instead of going
                                                        ' below 150.
                                                        If Yaux > 150 Then
                                                            Reng(i) = Mid(reader2.Value, (1 + i * 68), 68)
                                                            Caja_pdf.ShowTextAligned(0, Reng(i).Trim, 130, Yfact, 0)
                                                            ' Yfact and Yaux step down 10 per line when the
                                                            ' description needs two or more lines.
                                                            If veces > 1 Then
                                                                Yfact = Yfact - 10
                                                                Yaux = Yaux - 10
                                                            End If
                                                        Else
                                                            Caja_pdf.EndText()
                                                            mi_pdf.NewPage()
                                                            Yaux = 750
                                                            Yfact = 750
                                                            Caja_pdf.BeginText()
                                                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                                                            Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                                                            Caja_pdf.SetFontAndSize(Fuente, 7)
                                                            Reng(i) = Mid(reader2.Value, (1 + i * 68), 68)
                                                            Caja_pdf.ShowTextAligned(0, Reng(i).Trim, 130, Yfact, 0)
                                                            If veces > 1 Then
                                                                Yfact = Yfact - 10
                                                                Yaux = Yaux - 10
                                                            End If
                                                        End If
                                                    Next
                                                ElseIf reader2.Name = "valorUnitario" Then
                                                    ' The text is converted implicitly to Decimal and
                                                    ' formatted with "C", the current culture's currency
                                                    ' format. Under a culture with a $ symbol and two
                                                    ' decimals, 1500 prints as $1,500.00.
                                                    vConcepto = reader2.Value
                                                    Caja_pdf.ShowTextAligned(0, vConcepto.ToString("C"), 475, Yaux, 0)
                                                ElseIf reader2.Name = "importe" Then
                                                    vConcepto = reader2.Value
                                                    Caja_pdf.ShowTextAligned(0, vConcepto.ToString("C"), 525, Yaux, 0)
                                                End If
                                            End While
                                        End If
                                        ' Rows are 14 points apart, measured from wherever the
                                        ' description left the cursor.
                                        Yaux = Yaux - 14
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                                    If reader2.Name = "cfdi:Concepto" Then
                                    End If
                            End Select
                        End While
                        reader2.Close()
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        ' Above y 100, the totals block goes on this page, 25 points below the
                        ' last row, with an 85-point box. Otherwise the Else branch starts a new
                        ' page and draws the same block from the top.
                        If Yaux > 100 Then
                            Yaux = Yaux - 25
                            ' Outlined totals box, 100 wide and 85 high, from x 470 to 570,
                            ' running 85 points down from the lowered cursor.
                            Caja_pdf.MoveTo(470, Yaux - 85)
                            Caja_pdf.LineTo(570, Yaux - 85)
                            Caja_pdf.LineTo(570, Yaux)
                            Caja_pdf.LineTo(470, Yaux)
                            Caja_pdf.ClosePathStroke()
                            Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            ' Eight amounts at x 480, 10 points apart, from 12 to 82 points below
                            ' the box top. Each is level with the right-aligned label at x 460
                            ' drawn afterwards.
                            Caja_pdf.ShowTextAligned(0, vSubTotal.ToString("C"), 480, Yaux - 12, 0)
                            ' The discount is printed with CStr rather than the currency format,
                            ' so it appears as a plain number such as 0 or 150.50.
                            Caja_pdf.ShowTextAligned(0, CStr(vDescuento), 480, Yaux - 22, 0)
                            ' The second Subtotal line is the amount after discount: 1000 minus
                            ' 100 shows 900.
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento).ToString("C"), 480, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(0, vIVA.ToString("C"), 480, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, vIEPS.ToString("C"), 480, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(0, vIVARetenido.ToString("C"), 480, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(0, vISRRetenido.ToString("C"), 480, Yaux - 72, 0)
                            ' The printed total is recomputed as subtotal minus discount, plus IVA
                            ' and IEPS, minus both withholdings. Subtotal 1000, discount 0, IVA
                            ' 160 and withheld ISR 100 show 1060, whatever the document's own
                            ' total says.
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento + vIVA + vIEPS - vIVARetenido - vISRRetenido).ToString("C"), 480, Yaux - 82, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 12, 0)
                            Caja_pdf.ShowTextAligned(2, "Descuento:", 460, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 32, 0)
                            ' The percentage labels come from Porcentaje. For example, SubTotal
                            ' 1000, Descuento 0 and IVA 160 are shown as "IVA 16%".
                            Caja_pdf.ShowTextAligned(2, "IVA " + CStr(Porcentaje(vIVA)) + "%", 460, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(2, "IEPS " + CStr(Porcentaje(vIEPS)) + "%", 460, Yaux - 52, 0)
                            ' The withheld IVA label carries no percentage, unlike the other tax
                            ' lines.
                            Caja_pdf.ShowTextAligned(2, "IVA Ret ", 460, Yaux - 62, 0)
                            ' Porcentaje divides by subtotal less discount, so withheld ISR of 100
                            ' on a 1000 subtotal is labelled as 10 percent.
                            Caja_pdf.ShowTextAligned(2, "ISR Ret " + CStr(Porcentaje(vISRRetenido)) + "%", 460, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(2, "Total (MXN):", 460, Yaux - 82, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            ' Outlined 340 by 28 box from x 40 to 380, with its top level with the
                            ' totals box. It holds the amount in words and the exchange rate.
                            Yfact = Yaux
                            Caja_pdf.MoveTo(40, Yaux - 28)
                            Caja_pdf.LineTo(380, Yaux - 28)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, vCantidad, 50, Yfact - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "(Tipo de Cambio: " + CStr(vTipoCambio) + ")", 50, Yfact - 20, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            ' formaDePago and metodoDePago are read without a Try, so a 3.2
                            ' document lacking either one aborts the PDF. The account line beside
                            ' them is optional and shows at most six characters of NumCtaPago.
                            Caja_pdf.ShowTextAligned(0, "FORMA DE PAGO: " + doc("cfdi:Comprobante").Attributes("formaDePago").Value, 50, Yfact - 40, 0)
                            Caja_pdf.ShowTextAligned(0, "METODO DE PAGO: " + doc("cfdi:Comprobante").Attributes("metodoDePago").Value, 50, Yfact - 50, 0)
                            Try
                                Caja_pdf.ShowTextAligned(0, "No. Cuenta: " + Mid(doc("cfdi:Comprobante").Attributes("NumCtaPago").Value, 1, 6), 300, Yfact - 50, 0)
                            Catch ex As Exception
                            End Try
                            Caja_pdf.SetColorFill(vColor)
                            ' Solid Régimen Fiscal bar, 12 points high, running from 57 to 69
                            ' points below the amount box top. The 18-point outlined box under it
                            ' holds the regime text.
                            Yaux = Yfact - 32 - 25
                            Caja_pdf.MoveTo(40, Yfact - 32 - 12 - 25)
                            Caja_pdf.LineTo(380, Yfact - 32 - 12 - 25)
                            Caja_pdf.LineTo(380, Yaux)
                            Caja_pdf.LineTo(40, Yaux)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Régimen Fiscal", 60, Yaux - 9, 0)
                            ' Información del Emisor
                            Yfact = Yaux - 15
                            Caja_pdf.MoveTo(40, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            ' In 3.2 the regime is the Regimen attribute of the emitter's
                            ' cfdi:RegimenFiscal child. There is no Try here, so its absence
                            ' aborts the PDF.
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:RegimenFiscal").Attributes("Regimen").Value, 50, Yfact - 12, 0)
                        Else
                            ' Not enough room is left on this page. The block starts on a new page
                            ' with the cursor at 750, and each offset is 10 points lower than in
                            ' the same-page layout.
                            Caja_pdf.EndText()
                            mi_pdf.NewPage()
                            Yaux = 750
                            Caja_pdf.BeginText()
                            Caja_pdf.SetFontAndSize(Fuente, 10)

                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.MoveTo(470, Yaux - 10 - 85)
                            Caja_pdf.LineTo(570, Yaux - 10 - 85)
                            Caja_pdf.LineTo(570, Yaux - 10)
                            Caja_pdf.LineTo(470, Yaux - 10)
                            Caja_pdf.ClosePathStroke()
                            Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(0, vSubTotal.ToString("C"), 480, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(0, CStr(vDescuento), 480, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento).ToString("C"), 480, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, vIVA.ToString("C"), 480, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(0, vIEPS.ToString("C"), 480, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(0, vIVARetenido.ToString("C"), 480, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(0, vISRRetenido.ToString("C"), 480, Yaux - 82, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento + vIVA + vIEPS - vIVARetenido - vISRRetenido).ToString("C"), 480, Yaux - 92, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(2, "Descuento:", 460, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(2, "IVA " + CStr(Porcentaje(vIVA)) + "%", 460, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(2, "IEPS " + CStr(Porcentaje(vIEPS)) + "%", 460, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(2, "IVA Ret ", 460, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(2, "ISR Ret " + CStr(Porcentaje(vISRRetenido)) + "%", 460, Yaux - 82, 0)
                            Caja_pdf.ShowTextAligned(2, "Total (MXN):", 460, Yaux - 92, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            Yfact = Yaux - 10

                            Caja_pdf.MoveTo(40, Yaux - 10 - 28)
                            Caja_pdf.LineTo(380, Yaux - 10 - 28)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, vCantidad, 50, Yfact - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "(Tipo de Cambio: " + CStr(vTipoCambio) + ")", 50, Yfact - 20, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            ' On the new page the payment lines sit 35 and 45 points below the
                            ' amount box top, instead of 40 and 50.
                            Caja_pdf.ShowTextAligned(0, "FORMA DE PAGO: " + doc("cfdi:Comprobante").Attributes("formaDePago").Value, 50, Yfact - 35, 0)
                            Caja_pdf.ShowTextAligned(0, "METODO DE PAGO: " + doc("cfdi:Comprobante").Attributes("metodoDePago").Value, 50, Yfact - 45, 0)
                            Try

                                Caja_pdf.ShowTextAligned(0, "No. Cuenta: " + Mid(doc("cfdi:Comprobante").Attributes("NumCtaPago").Value, 1, 6), 300, Yfact - 45, 0)
                            Catch ex As Exception

                            End Try
                            Caja_pdf.SetColorFill(vColor)
                            ' Without the extra 25 points used in the same-page layout, the
                            ' Régimen bar here spans 32 to 44 points below the amount box top.
                            Yaux = Yfact - 32
                            Caja_pdf.MoveTo(40, Yfact - 32 - 12)
                            Caja_pdf.LineTo(380, Yfact - 32 - 12)
                            Caja_pdf.LineTo(380, Yaux)
                            Caja_pdf.LineTo(40, Yaux)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Régimen Fiscal", 60, Yaux - 9, 0)
                            ' Información del Emisor
                            Yfact = Yaux - 15
                            Caja_pdf.MoveTo(40, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Emisor")("cfdi:RegimenFiscal").Attributes("Regimen").Value, 50, Yfact - 12, 0)
                        End If

                        ' Yfact is now the top of the regime box. Above 111, the certification
                        ' block continues on this page; otherwise it moves to a new page and
                        ' starts at 750.
                        If Yfact > 111 Then
                            Caja_pdf.SetColorFill(vColor)
                            ' Solid 11-point bar, from 21 to 32 points below the regime box top,
                            ' carrying the white cadena original heading.
                            Yaux = Yfact - 24
                            Caja_pdf.MoveTo(40, Yfact - 24 - 8)
                            Caja_pdf.LineTo(380, Yfact - 24 - 8)
                            Caja_pdf.LineTo(380, Yaux + 3)
                            Caja_pdf.LineTo(40, Yaux + 3)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Cadena Original del Complemento de Certificación Digital del SAT", 60, Yaux - 5, 0)
                            ' The cadena original is cut into 100-character slices in 6-point
                            ' type, starting 16 points below the heading and 6 points apart. The
                            ' same round-up count as for the seal decides how many slices there
                            ' are.
                            veces = Len(Cadena)
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yfact = Yaux - 16
                            For i = 0 To veces - 1
                                Reng(i) = Mid(Cadena, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yfact, 0)
                                Yfact = Yfact - 6
                            Next
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            ' Right-hand column at x 410 shows the SAT certificate number, the
                            ' stamping time and the issuer certificate number, each label with its
                            ' value 10 points below. These lookups have no Try, so a missing
                            ' timbre aborts here.
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del SAT:  ", 410, Yaux, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("noCertificadoSAT").Value, 410, Yaux - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "Fecha y Hora de Certificación: ", 410, Yaux - 30, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value, 410, Yaux - 40, 0)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del CSD: ", 410, Yaux - 60, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante").Attributes("noCertificado").Value, 410, Yaux - 70, 0)
                            Caja_pdf.SetColorFill(vColor)
                            ' Solid bar for the "Sello Digital del CFDI" heading, 12 points high,
                            ' from 39 to 51 points below the cadena heading. The seal slices start
                            ' 18 points below its top and step down 7 points each.
                            Yfact = Yaux - 39
                            Caja_pdf.MoveTo(40, Yaux - 37 - 14)
                            Caja_pdf.LineTo(380, Yaux - 37 - 14)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.ShowTextAligned(0, "Sello Digital del CFDI", 60, Yfact - 11, 0)
                            veces = Len(doc("cfdi:Comprobante").Attributes("sello").Value)
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yaux = Yfact - 18
                            For i = 0 To veces - 1
                                Reng(i) = Mid(doc("cfdi:Comprobante").Attributes("sello").Value, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                                Yaux = Yaux - 7
                            Next
                        Else
                            Caja_pdf.EndText()
                            ' New-page version of the certification block. The heading bar sits at
                            ' the top, then come the same cadena, certificate details and seal,
                            ' with slightly larger gaps.
                            mi_pdf.NewPage()
                            Caja_pdf.BeginText()
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.SetColorFill(vColor)
                            Yaux = 750
                            Caja_pdf.MoveTo(40, Yaux - 8)
                            Caja_pdf.LineTo(380, Yaux - 8)
                            Caja_pdf.LineTo(380, Yaux + 3)
                            Caja_pdf.LineTo(40, Yaux + 3)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Cadena Original del Complemento de Certificación Digital del SAT", 60, Yaux - 5, 0)
                            veces = Len(Cadena)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yfact = Yaux - 16
                            For i = 0 To veces - 1
                                Reng(i) = Mid(Cadena, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yfact, 0)
                                Yfact = Yfact - 6
                            Next
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del SAT:  ", 410, Yaux - 12, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("noCertificadoSAT").Value, 410, Yaux - 24, 0)
                            Caja_pdf.ShowTextAligned(0, "Fecha y Hora de Certificación: ", 410, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value, 410, Yaux - 54, 0)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del CSD: ", 410, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante").Attributes("noCertificado").Value, 410, Yaux - 84, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Yfact = Yaux - 37 - 12
                            Caja_pdf.MoveTo(40, Yaux - 39)
                            Caja_pdf.LineTo(380, Yaux - 39)
                            Caja_pdf.LineTo(380, Yfact - 2)
                            Caja_pdf.LineTo(40, Yfact - 2)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.ShowTextAligned(0, "Sello Digital del CFDI", 60, Yaux - 37 - 11, 0)
                            veces = Len(doc("cfdi:Comprobante").Attributes("sello").Value)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yaux = Yaux - 37 - 20
                            For i = 0 To veces - 1
                                Reng(i) = Mid(doc("cfdi:Comprobante").Attributes("sello").Value, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                                Yaux = Yaux - 7
                            Next
                        End If

                        ' Closes the last text block before Close. Close finishes the final page,
                        ' which fires OnEndPage once more for its footer, and then completes the
                        ' file.
                        Caja_pdf.EndText()
                        salida_pdf.Flush()
                        mi_pdf.Close()
                    Catch ex As Exception

                        ' The new exception keeps only the original message text, inside "Error al
                        ' generar archivo PDF (...)". The caller sees this for any failure after
                        ' the version check, including missing config keys and amounts that do not
                        ' parse.
                        Throw New Exception("Error al generar archivo PDF (" & ex.Message & ")")
                    End Try
                Finally
                    ' Clearing these references does not itself close the document or its stream;
                    ' on success, Close above has already done that.
                    Caja_pdf = Nothing
                    salida_pdf = Nothing
                    mi_pdf = Nothing
                End Try
            ElseIf version = "3.3" Then
                Try
                    Try
                        Dim vImpuesto_33 As String
                        Dim vImporte_33 As String
                        Dim vConcepto_33 As Decimal
                        Try
                            ' 3.3 spells the attribute Total. The conversion and the fallback to
                            ' "0" work as in the 3.2 branch.
                            vCantidad = PrecioLetra(doc("cfdi:Comprobante").Attributes("Total").Value)
                        Catch ex As Exception
                        End Try
                        Try
                            ' Same layout as the 3.2 string, with the 3.3 names Sello and
                            ' NoCertificadoSAT.
                            Cadena = "││" + "1.0" + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value + "│" + doc("cfdi:Comprobante").Attributes("Sello").Value + "│" + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("NoCertificadoSAT").Value + "││"
                        Catch ex As Exception
                        End Try
                        strPlantilla = ConfigurationManager.AppSettings("plantilla").ToString
                        rutaLogo = ConfigurationManager.AppSettings("rutaLogo").ToString
                        'Emisor y Receptor
                        Try
                            vEmpresaEmisor = doc("cfdi:Comprobante")("cfdi:Emisor").Attributes("Nombre").Value 'Nombre Empresa
                        Catch ex As Exception

                        End Try
                        Try
                            vRfcEmisor = doc("cfdi:Comprobante")("cfdi:Emisor").Attributes("Rfc").Value 'Rfc Emisor
                        Catch ex As Exception

                        End Try
                        Try
                            ' The regime value is printed as read, in the box under Régimen Fiscal
                            ' near the end of the page.
                            vRegimen = doc("cfdi:Comprobante")("cfdi:Emisor").Attributes("RegimenFiscal").Value 'Régimen fiscal
                        Catch ex As Exception

                        End Try
                        Try
                            vEmpresaReceptor = doc("cfdi:Comprobante")("cfdi:Receptor").Attributes("Nombre").Value 'Nombre Empresa
                        Catch ex As Exception

                        End Try
                        Try
                            vRfcReceptor = doc("cfdi:Comprobante")("cfdi:Receptor").Attributes("Rfc").Value 'Rfc Receptor
                        Catch ex As Exception

                        End Try
                        Try
                            vUsoCfdi = doc("cfdi:Comprobante")("cfdi:Receptor").Attributes("UsoCFDI").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vSubTotal = doc("cfdi:Comprobante").Attributes("SubTotal").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vDescuento = doc("cfdi:Comprobante").Attributes("Descuento").Value
                        Catch ex As Exception

                        End Try
                        Try
                            vTotal = doc("cfdi:Comprobante").Attributes("Total").Value
                        Catch ex As Exception

                        End Try

                        Try
                            vTipoCambio = doc("cfdi:Comprobante").Attributes("TipoCambio").Value
                        Catch ex As Exception

                        End Try
                        vImpuesto_33 = ""
                        vImporte_33 = 0
                        vIVA = 0.00
                        vIEPS = 0.00
                        ' As in 3.2, this is the first read of this reader, so the pass starts at
                        ' the top. In 3.3 the Impuesto attribute holds a code, and the branches
                        ' below map 002 to IVA, 001 to ISR and 003 to IEPS. Each Concepto repeats
                        ' its own taxes, so only the summary ones (depth 3) are added up.
                        While reader.Read
                            Select Case reader.NodeType
                                Case XmlNodeType.Element
                                    ' Depth counts from the root at 0.
                                    ' Comprobante/Impuestos/Traslados/Traslado puts the element at
                                    ' depth 3, while a Traslado inside
                                    ' Conceptos/Concepto/Impuestos/Traslados sits at depth 5 and
                                    ' is skipped.
                                    If reader.Name = "cfdi:Traslado" AndAlso reader.Depth = 3 Then
                                        If reader.HasAttributes Then
                                            vImporte_33 = 0
                                            While reader.MoveToNextAttribute
                                                If reader.Name = "Impuesto" Then
                                                    vImpuesto_33 = reader.Value
                                                End If
                                                If reader.Name = "Importe" Then
                                                    vImporte_33 = reader.Value
                                                End If
                                            End While
                                            If vImpuesto_33 = "002" Then
                                                vIVA += CDec(vImporte_33)
                                            ElseIf vImpuesto_33 = "001" Then
                                                Continue While
                                            ElseIf vImpuesto_33 = "003" Then
                                                vIEPS += CDec(vImporte_33)
                                            End If
                                        End If
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                            End Select
                        End While
                        reader.Close()
                        vImpuesto_33 = ""
                        vImporte_33 = 0
                        vIVARetenido = 0.00
                        vISRRetenido = 0.00
                        reader = New XmlTextReader(pathArchivo)
                        reader.XmlResolver = Nothing
                        While reader.Read
                            Select Case reader.NodeType
                                Case XmlNodeType.Element
                                    ' Same depth rule for withholdings, so only the document-level
                                    ' Retencion elements are summed.
                                    If reader.Name = "cfdi:Retencion" AndAlso reader.Depth = 3 Then
                                        If reader.HasAttributes Then
                                            vImporte_33 = 0
                                            While reader.MoveToNextAttribute
                                                If reader.Name = "Impuesto" Then
                                                    vImpuesto_33 = reader.Value
                                                End If
                                                If reader.Name = "Importe" Then
                                                    vImporte_33 = reader.Value
                                                End If
                                            End While
                                            If vImpuesto_33 = "002" Then
                                                vIVARetenido += CDec(vImporte_33)
                                            ElseIf vImpuesto_33 = "001" Then
                                                vISRRetenido += CDec(vImporte_33)
                                            ElseIf vImpuesto_33 = "003" Then
                                                Continue While
                                            End If
                                        End If
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                            End Select
                        End While
                        reader.Close()
                        ' Crea documento PDF y demás configuraciones iniciales.
                        ' Graba el archivo PDF en el mismo directorio donde se encontró el XML.
                        Dim FileStream As System.IO.FileStream = System.IO.File.Create(pathFolder + "\" + NombreXml + ".pdf")
                        FileStream.Close()
                        salida_pdf = PdfWriter.GetInstance(mi_pdf, New System.IO.FileStream(pathFolder + "\" + NombreXml + ".pdf", System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None))
                        Dim piePagina As PieDePaginaCfdi = New PieDePaginaCfdi()
                        salida_pdf.PageEvent = piePagina
                        mi_pdf.Open()
                        Caja_pdf = salida_pdf.DirectContent
                        mi_pdf.NewPage()
                        ' Dibuja un cuadrado en blanco que encierra
                        ' la información de la empresa, cliente y datos de factura
                        Caja_pdf.BeginText()
                        If strPlantilla = "AZUL" Then
                            Caja_pdf.SetColorStroke(New BaseColor(0, 74, 127))
                            Caja_pdf.SetColorFill(New BaseColor(0, 74, 127))
                            vColor = New BaseColor(0, 74, 127)
                        ElseIf strPlantilla = "VERDE" Then
                            Caja_pdf.SetColorStroke(New BaseColor(0, 127, 14))
                            Caja_pdf.SetColorFill(New BaseColor(0, 127, 14))
                            vColor = New BaseColor(0, 127, 14)
                        ElseIf strPlantilla = "ROJA" Then
                            Caja_pdf.SetColorStroke(New BaseColor(127, 0, 0))
                            Caja_pdf.SetColorFill(New BaseColor(127, 0, 0))
                            vColor = New BaseColor(127, 0, 0)
                        ElseIf strPlantilla = "AMARILLA" Then
                            Caja_pdf.SetColorStroke(New BaseColor(255, 216, 0))
                            Caja_pdf.SetColorFill(New BaseColor(255, 216, 0))
                            vColor = New BaseColor(255, 216, 0)
                        End If
                        Caja_pdf.MoveTo(295, 585)
                        Caja_pdf.LineTo(570, 585)
                        Caja_pdf.LineTo(570, 750)
                        Caja_pdf.LineTo(295, 750)
                        Caja_pdf.ClosePathStroke()
                        ' Linea Cuadro CFDi
                        Caja_pdf.MoveTo(297, 655)
                        Caja_pdf.LineTo(390, 655)
                        Caja_pdf.LineTo(390, 685)
                        Caja_pdf.LineTo(297, 685)
                        Caja_pdf.Fill()
                        ' Linea Datos Empresa
                        Caja_pdf.MoveTo(40, 660)
                        Caja_pdf.LineTo(190, 660)
                        Caja_pdf.LineTo(190, 675)
                        Caja_pdf.LineTo(40, 675)
                        Caja_pdf.Fill()
                        Caja_pdf.MoveTo(40, 555)
                        Caja_pdf.LineTo(570, 555)
                        Caja_pdf.LineTo(570, 575)
                        Caja_pdf.LineTo(40, 575)
                        Caja_pdf.ClosePathStroke()

                        ' Same optional codigo.jpg placement as in the 3.2 branch.
                        If File.Exists(Path.GetDirectoryName(pathArchivo) + "\codigo.jpg") Then
                            displayCode = Image.GetInstance(Path.GetDirectoryName(pathArchivo) + "\codigo.jpg")
                            displayCode.SetAbsolutePosition(195, 583)
                            displayCode.ScaleAbsoluteWidth(92)
                            displayCode.ScaleAbsoluteHeight(92)
                            mi_pdf.Add(displayCode)
                        End If
                        ' logo
                        Try
                            If rutaLogo <> "" Then
                                Logo_Emisor = Image.GetInstance(rutaLogo)
                                Logo_Emisor.SetAbsolutePosition(40, 680)
                                Logo_Emisor.ScaleToFit(240, 100)
                                mi_pdf.Add(Logo_Emisor)
                            End If
                        Catch ex As Exception
                        End Try
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        'Datos de la empresa Emisora
                        Caja_pdf.ShowTextAligned(0, vEmpresaEmisor, 300, 740, 0) 'Nombre Empresa Emisora
                        Caja_pdf.ShowTextAligned(0, vCalleEmisor + " " + vNoExtEmisor + " " + vNoIntEmisor, 300, 728, 0) 'Direccion Empresa Emisora
                        Caja_pdf.ShowTextAligned(0, vColoniaEmisor, 300, 716, 0) 'Colonia Empresa Emisora
                        Caja_pdf.ShowTextAligned(0, vEstadoEmisor + " " + vMunicipioEmisor + " " + vCpEmisor, 300, 704, 0) 'Estado, Municipio y C.P. Empresa Emisora
                        Caja_pdf.ShowTextAligned(0, "RFC EMISOR: " + vRfcEmisor, 300, 692, 0) 'RFC Empresa Emisora
                        'Lugar, fecha y hora de emisión
                        Caja_pdf.ShowTextAligned(0, vEstadoEmisor + " " + Replace(doc("cfdi:Comprobante").Attributes("Fecha").Value, "T", " "), 395, 667, 0)
                        'Datos de la empresa Receptor
                        Caja_pdf.ShowTextAligned(0, vEmpresaReceptor, 300, 645, 0) 'Nombre Empresa Receptora
                        ' The 3.3 branch never fills the receiver address fields, so these lines
                        ' print only their separating spaces.
                        Caja_pdf.ShowTextAligned(0, vCalleReceptor + " " + vNoExtReceptor, 300, 633, 0) 'Dirección Empresa Receptora
                        Caja_pdf.ShowTextAligned(0, vColoniaReceptor, 300, 621, 0) 'Colonia Empresa Receptora
                        Caja_pdf.ShowTextAligned(0, vEstadoReceptor + " " + vMunicipioReceptor + " " + vCpReceptor, 300, 609, 0) 'Estado, Municipio y C.P. Empresa Receptora
                        Caja_pdf.ShowTextAligned(0, "RFC RECEPTOR: " + vRfcReceptor, 300, 597, 0) 'RFC Empresa Receptora
                        ' Información del Documento Electrónico
                        Try
                            Caja_pdf.ShowTextAligned(0, "Folio Fiscal: " + doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("UUID").Value, 300, 777, 0)
                        Catch ex As Exception
                        End Try
                        Try
                            Dim vtipoCom As String
                            vtipoCom = doc("cfdi:Comprobante").Attributes("TipoDeComprobante").Value
                            If vtipoCom = "E" Then
                                Caja_pdf.ShowTextAligned(0, "NC_" + doc("cfdi:Comprobante").Attributes("Serie").Value + " " + doc("cfdi:Comprobante").Attributes("Folio").Value, 300, 765, 0)
                            ElseIf vtipoCom = "I" Then
                                Caja_pdf.ShowTextAligned(0, "Factura Electronica (CFDI) FACTURA_" + doc("cfdi:Comprobante").Attributes("Serie").Value + " " + doc("cfdi:Comprobante").Attributes("Folio").Value, 300, 765, 0)
                            ElseIf vtipoCom = "T" Then
                            ElseIf vtipoCom = "P" Then
                                ' P documents get a PAGO_ title with the same Serie and Folio
                                ' layout.
                                Caja_pdf.ShowTextAligned(0, "Factura Electronica (CFDI) PAGO_" + doc("cfdi:Comprobante").Attributes("Serie").Value + " " + doc("cfdi:Comprobante").Attributes("Folio").Value, 300, 765, 0)
                            End If
                        Catch ex As Exception
                        End Try
                        Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 10)
                        Caja_pdf.SetColorFill(BaseColor.WHITE)
                        Caja_pdf.ShowTextAligned(0, "Lugar, Fecha y", 298, 671, 0)
                        Caja_pdf.ShowTextAligned(0, "Hora de Emisión:", 298, 660, 0)
                        Caja_pdf.ShowTextAligned(0, "Sello del SAT", 60, 663, 0)
                        Try
                            ' SelloSAT is PascalCase in 3.3. If it is absent, veces is still 0 at
                            ' this point, so the seal loop draws nothing.
                            veces = Len(doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("SelloSAT").Value)
                        Catch ex As Exception
                        End Try
                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        If veces Mod 30 > 0 Then
                            veces = CInt((veces / 30) + 1)
                        Else
                            veces = CInt(veces / 30)
                        End If
                        Yaux = 650
                        For i = 0 To veces - 1
                            Reng(i) = Mid(doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("SelloSAT").Value, (1 + i * 30), 30)
                            Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                            Yaux = Yaux - 10
                        Next
                        ' Información de los conceptos facturados 3.3

                        Caja_pdf.SetColorFill(BaseColor.BLACK)
                        Caja_pdf.SetFontAndSize(Fuente, 10)
                        Caja_pdf.ShowTextAligned(0, "Cant.", 45, 562, 0) '3.3
                        Caja_pdf.ShowTextAligned(0, "Unidad", 75, 562, 0) '3.3
                        Caja_pdf.ShowTextAligned(0, "Conceptos", 130, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "P. Unitario", 455, 562, 0)
                        Caja_pdf.ShowTextAligned(0, "Total", 530, 562, 0)
                        Yaux = 540
                        Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 7)
                        ' Recupera los conceptos. 3.3
                        ' Conceptos cantidad, unidad de medida, descripcion, valor unitario, importe
                        Dim reader2 As XmlTextReader = New XmlTextReader(pathArchivo)
                        reader2.XmlResolver = Nothing
                        While reader2.Read
                            Select Case reader2.NodeType
                                Case XmlNodeType.Element
                                    If reader2.Name = "cfdi:Concepto" Then
                                        If Not Yaux > 150 Then
                                            Caja_pdf.EndText()
                                            mi_pdf.NewPage()
                                            Yaux = 750
                                            Caja_pdf.BeginText()
                                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                                            Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                                            Caja_pdf.SetFontAndSize(Fuente, 7)
                                        End If
                                        If reader2.HasAttributes Then
                                            While reader2.MoveToNextAttribute
                                                ' Concepto attributes are PascalCase in 3.3. The
                                                ' row, wrapping and page-break logic is the same as
                                                ' in the 3.2 pass.
                                                If reader2.Name = "Cantidad" Then
                                                    Caja_pdf.ShowTextAligned(0, reader2.Value, 50, Yaux, 0)
                                                ElseIf reader2.Name = "Unidad" Then
                                                    Caja_pdf.ShowTextAligned(0, reader2.Value, 70, Yaux, 0)
                                                ElseIf reader2.Name = "Descripcion" Then
                                                    veces = Len(reader2.Value.Trim)
                                                    If veces Mod 68 > 0 Then
                                                        veces = CInt((veces / 68) + 1)
                                                    Else
                                                        veces = CInt(veces / 68)
                                                    End If
                                                    Yfact = Yaux
                                                    For i = 0 To veces - 1
                                                        If Yaux > 150 Then
                                                            Reng(i) = Mid(reader2.Value, (1 + i * 68), 68)
                                                            Caja_pdf.ShowTextAligned(0, Reng(i).Trim, 130, Yfact, 0)
                                                            If veces > 1 Then
                                                                Yfact = Yfact - 10
                                                                Yaux = Yaux - 10
                                                            End If
                                                        Else
                                                            Caja_pdf.EndText()
                                                            mi_pdf.NewPage()
                                                            Yaux = 750
                                                            Yfact = 750
                                                            Caja_pdf.BeginText()
                                                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                                                            Fuente = FontFactory.GetFont("Courier", 12, 0).BaseFont
                                                            Caja_pdf.SetFontAndSize(Fuente, 7)
                                                            Reng(i) = Mid(reader2.Value, (1 + i * 68), 68)
                                                            Caja_pdf.ShowTextAligned(0, Reng(i).Trim, 130, Yfact, 0)
                                                            If veces > 1 Then
                                                                Yfact = Yfact - 10
                                                                Yaux = Yaux - 10
                                                            End If
                                                        End If
                                                    Next
                                                ElseIf reader2.Name = "ValorUnitario" Then
                                                    vConcepto_33 = reader2.Value
                                                    Caja_pdf.ShowTextAligned(0, vConcepto_33.ToString("C"), 475, Yaux, 0)
                                                ElseIf reader2.Name = "Importe" Then
                                                    vConcepto_33 = reader2.Value
                                                    Caja_pdf.ShowTextAligned(0, vConcepto_33.ToString("C"), 525, Yaux, 0)
                                                End If
                                            End While
                                        End If
                                        Yaux = Yaux - 14
                                    End If
                                Case XmlNodeType.Text
                                Case XmlNodeType.EndElement
                                    If reader2.Name = "cfdi:Concepto" Then
                                    End If
                            End Select
                        End While
                        reader2.Close()
                        Fuente = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                        Caja_pdf.SetFontAndSize(Fuente, 8)
                        ' Same placement rule as 3.2: above y 100 the totals go on this page.
                        If Yaux > 100 Then
                            Yaux = Yaux - 25
                            Caja_pdf.MoveTo(470, Yaux - 85)
                            Caja_pdf.LineTo(570, Yaux - 85)
                            Caja_pdf.LineTo(570, Yaux)
                            Caja_pdf.LineTo(470, Yaux)
                            Caja_pdf.ClosePathStroke()
                            Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(0, vSubTotal.ToString("C"), 480, Yaux - 12, 0)
                            Caja_pdf.ShowTextAligned(0, CStr(vDescuento), 480, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento).ToString("C"), 480, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(0, vIVA.ToString("C"), 480, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, vIEPS.ToString("C"), 480, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(0, vIVARetenido.ToString("C"), 480, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(0, vISRRetenido.ToString("C"), 480, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento + vIVA + vIEPS - vIVARetenido - vISRRetenido).ToString("C"), 480, Yaux - 82, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 12, 0)
                            Caja_pdf.ShowTextAligned(2, "Descuento:", 460, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 32, 0)
                            ' Same percentage formula as the 3.2 branch. For example, SubTotal
                            ' 2000, Descuento 0 and IVA 320 give "IVA 16%".
                            Caja_pdf.ShowTextAligned(2, "IVA " + CStr(Porcentaje(vIVA)) + "%", 460, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(2, "IEPS " + CStr(Porcentaje(vIEPS)) + "%", 460, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(2, "IVA Ret ", 460, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(2, "ISR Ret " + CStr(Porcentaje(vISRRetenido)) + "%", 460, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(2, "Total (MXN):", 460, Yaux - 82, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            Yfact = Yaux
                            Caja_pdf.MoveTo(40, Yaux - 28)
                            Caja_pdf.LineTo(380, Yaux - 28)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, vCantidad, 50, Yfact - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "(Tipo de Cambio: " + CStr(vTipoCambio) + ")", 50, Yfact - 20, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            ' Unlike 3.2, FormaPago and MetodoPago are optional here. When either
                            ' is absent its line is skipped instead of aborting the PDF.
                            Try
                                Caja_pdf.ShowTextAligned(0, "FORMA DE PAGO: " + doc("cfdi:Comprobante").Attributes("FormaPago").Value, 50, Yfact - 40, 0)
                            Catch ex As Exception
                            End Try
                            Try
                                Caja_pdf.ShowTextAligned(0, "METODO DE PAGO: " + doc("cfdi:Comprobante").Attributes("MetodoPago").Value, 50, Yfact - 50, 0)
                            Catch ex As Exception
                            End Try
                            Try
                                Caja_pdf.ShowTextAligned(0, "No. Cuenta: " + Mid(doc("cfdi:Comprobante").Attributes("NumCtaPago").Value, 1, 6), 300, Yfact - 50, 0)
                            Catch ex As Exception
                            End Try
                            Caja_pdf.SetColorFill(vColor)
                            Yaux = Yfact - 32 - 25
                            Caja_pdf.MoveTo(40, Yfact - 32 - 12 - 25)
                            Caja_pdf.LineTo(380, Yfact - 32 - 12 - 25)
                            Caja_pdf.LineTo(380, Yaux)
                            Caja_pdf.LineTo(40, Yaux)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Régimen Fiscal", 60, Yaux - 9, 0)
                            ' Información del Emisor
                            Yfact = Yaux - 15
                            Caja_pdf.MoveTo(40, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            ' Prints the RegimenFiscal attribute read at the start, or an empty
                            ' line when it was missing.
                            Caja_pdf.ShowTextAligned(0, vRegimen, 50, Yfact - 12, 0)
                        Else
                            Caja_pdf.EndText()
                            mi_pdf.NewPage()
                            Yaux = 750
                            Caja_pdf.BeginText()
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.MoveTo(470, Yaux - 10 - 85)
                            Caja_pdf.LineTo(570, Yaux - 10 - 85)
                            Caja_pdf.LineTo(570, Yaux - 10)
                            Caja_pdf.LineTo(470, Yaux - 10)
                            Caja_pdf.ClosePathStroke()
                            Fuente = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(0, vSubTotal.ToString("C"), 480, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(0, CStr(vDescuento), 480, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento).ToString("C"), 480, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, vIVA.ToString("C"), 480, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(0, vIEPS.ToString("C"), 480, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(0, vIVARetenido.ToString("C"), 480, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(0, vISRRetenido.ToString("C"), 480, Yaux - 82, 0)
                            Caja_pdf.ShowTextAligned(0, (vSubTotal - vDescuento + vIVA + vIEPS - vIVARetenido - vISRRetenido).ToString("C"), 480, Yaux - 92, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 10)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 22, 0)
                            Caja_pdf.ShowTextAligned(2, "Descuento:", 460, Yaux - 32, 0)
                            Caja_pdf.ShowTextAligned(2, "Subtotal:", 460, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(2, "IVA " + CStr(Porcentaje(vIVA)) + "%", 460, Yaux - 52, 0)
                            Caja_pdf.ShowTextAligned(2, "IEPS " + CStr(Porcentaje(vIEPS)) + "%", 460, Yaux - 62, 0)
                            Caja_pdf.ShowTextAligned(2, "IVA Ret ", 460, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(2, "ISR Ret " + CStr(Porcentaje(vISRRetenido)) + "%", 460, Yaux - 82, 0)
                            Caja_pdf.ShowTextAligned(2, "Total (MXN):", 460, Yaux - 92, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            Yfact = Yaux - 10

                            Caja_pdf.MoveTo(40, Yaux - 10 - 28)
                            Caja_pdf.LineTo(380, Yaux - 10 - 28)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, vCantidad, 50, Yfact - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "(Tipo de Cambio: " + CStr(vTipoCambio) + ")", 50, Yfact - 20, 0)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Try
                                Caja_pdf.ShowTextAligned(0, "FORMA DE PAGO: " + doc("cfdi:Comprobante").Attributes("FormaPago").Value, 50, Yfact - 40, 0)
                            Catch ex As Exception
                            End Try
                            Try
                                Caja_pdf.ShowTextAligned(0, "METODO DE PAGO: " + doc("cfdi:Comprobante").Attributes("MetodoPago").Value, 50, Yfact - 50, 0)
                            Catch ex As Exception
                            End Try
                            Try

                                Caja_pdf.ShowTextAligned(0, "No. Cuenta: " + Mid(doc("cfdi:Comprobante").Attributes("NumCtaPago").Value, 1, 6), 300, Yfact - 45, 0)
                            Catch ex As Exception

                            End Try
                            Caja_pdf.SetColorFill(vColor)
                            Yaux = Yfact - 32
                            Caja_pdf.MoveTo(40, Yfact - 32 - 12)
                            Caja_pdf.LineTo(380, Yfact - 32 - 12)
                            Caja_pdf.LineTo(380, Yaux)
                            Caja_pdf.LineTo(40, Yaux)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Régimen Fiscal", 60, Yaux - 9, 0)
                            ' Información del Emisor
                            Yfact = Yaux - 15
                            Caja_pdf.MoveTo(40, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yaux - 15 - 18)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.ClosePathStroke()
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 7)
                            Caja_pdf.ShowTextAligned(0, vRegimen, 50, Yfact - 12, 0)
                        End If

                        ' Same threshold as the 3.2 branch for keeping the certification block on
                        ' this page.
                        If Yfact > 111 Then
                            Caja_pdf.SetColorFill(vColor)
                            Yaux = Yfact - 24
                            Caja_pdf.MoveTo(40, Yfact - 24 - 8)
                            Caja_pdf.LineTo(380, Yfact - 24 - 8)
                            Caja_pdf.LineTo(380, Yaux + 3)
                            Caja_pdf.LineTo(40, Yaux + 3)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Cadena Original del Complemento de Certificación Digital del SAT", 60, Yaux - 5, 0)
                            veces = Len(Cadena)
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yfact = Yaux - 16
                            For i = 0 To veces - 1
                                Reng(i) = Mid(Cadena, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yfact, 0)
                                Yfact = Yfact - 6
                            Next
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del SAT:  ", 410, Yaux, 0)
                            ' NoCertificadoSAT and NoCertificado are PascalCase in 3.3 and, as in
                            ' 3.2, are read without a Try.
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("NoCertificadoSAT").Value, 410, Yaux - 10, 0)
                            Caja_pdf.ShowTextAligned(0, "Fecha y Hora de Certificación: ", 410, Yaux - 30, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value, 410, Yaux - 40, 0)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del CSD: ", 410, Yaux - 60, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante").Attributes("NoCertificado").Value, 410, Yaux - 70, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Yfact = Yaux - 39
                            Caja_pdf.MoveTo(40, Yaux - 37 - 14)
                            Caja_pdf.LineTo(380, Yaux - 37 - 14)
                            Caja_pdf.LineTo(380, Yfact)
                            Caja_pdf.LineTo(40, Yfact)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.ShowTextAligned(0, "Sello Digital del CFDI", 60, Yfact - 11, 0)
                            ' The seal slices come from the root Sello attribute. A missing Sello
                            ' throws here and aborts the PDF.
                            veces = Len(doc("cfdi:Comprobante").Attributes("Sello").Value)
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yaux = Yfact - 18
                            For i = 0 To veces - 1
                                Reng(i) = Mid(doc("cfdi:Comprobante").Attributes("Sello").Value, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                                Yaux = Yaux - 7
                            Next
                        Else
                            Caja_pdf.EndText()
                            mi_pdf.NewPage()
                            Caja_pdf.BeginText()
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.SetColorFill(vColor)
                            Yaux = 750
                            Caja_pdf.MoveTo(40, Yaux - 8)
                            Caja_pdf.LineTo(380, Yaux - 8)
                            Caja_pdf.LineTo(380, Yaux + 3)
                            Caja_pdf.LineTo(40, Yaux + 3)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.ShowTextAligned(0, "Cadena Original del Complemento de Certificación Digital del SAT", 60, Yaux - 5, 0)
                            veces = Len(Cadena)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yfact = Yaux - 16
                            For i = 0 To veces - 1
                                Reng(i) = Mid(Cadena, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yfact, 0)
                                Yfact = Yfact - 6
                            Next
                            Caja_pdf.SetColorFill(BaseColor.BLACK)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del SAT:  ", 410, Yaux - 12, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("NoCertificadoSAT").Value, 410, Yaux - 24, 0)
                            Caja_pdf.ShowTextAligned(0, "Fecha y Hora de Certificación: ", 410, Yaux - 42, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante")("cfdi:Complemento")("tfd:TimbreFiscalDigital").Attributes("FechaTimbrado").Value, 410, Yaux - 54, 0)
                            Caja_pdf.ShowTextAligned(0, "No. de Serie del Certificado del CSD: ", 410, Yaux - 72, 0)
                            Caja_pdf.ShowTextAligned(0, doc("cfdi:Comprobante").Attributes("NoCertificado").Value, 410, Yaux - 84, 0)
                            Caja_pdf.SetColorFill(vColor)
                            Yfact = Yaux - 37 - 12
                            Caja_pdf.MoveTo(40, Yaux - 39)
                            Caja_pdf.LineTo(380, Yaux - 39)
                            Caja_pdf.LineTo(380, Yfact - 2)
                            Caja_pdf.LineTo(40, Yfact - 2)
                            Caja_pdf.Fill()
                            Caja_pdf.SetColorFill(BaseColor.WHITE)
                            Caja_pdf.SetFontAndSize(Fuente, 8)
                            Caja_pdf.ShowTextAligned(0, "Sello Digital del CFDI", 60, Yaux - 37 - 11, 0)
                            veces = Len(doc("cfdi:Comprobante").Attributes("Sello").Value)
                            Caja_pdf.SetFontAndSize(Fuente, 6)
                            If veces Mod 100 > 0 Then
                                veces = CInt((veces / 100) + 1)
                            Else
                                veces = CInt(veces / 100)
                            End If
                            Yaux = Yaux - 37 - 20
                            For i = 0 To veces - 1
                                Reng(i) = Mid(doc("cfdi:Comprobante").Attributes("Sello").Value, (1 + i * 100), 100)
                                Caja_pdf.ShowTextAligned(0, Reng(i), 40, Yaux, 0)
                                Yaux = Yaux - 7
                            Next
                        End If

                        Caja_pdf.EndText()
                        salida_pdf.Flush()
                        mi_pdf.Close()
                    Catch ex As Exception

                        Throw New Exception("Error al generar archivo PDF (" & ex.Message & ")")
                    End Try
                Finally
                    Caja_pdf = Nothing
                    salida_pdf = Nothing
                    mi_pdf = Nothing
                End Try
            End If
            ' Finaliza el código del cfdi
        Else
            ' A missing XML is reported with a blocking message box and no exception, so the
            ' caller cannot tell from the call itself that no PDF was produced.
            MsgBox("El archivo XML no existe, Favor de Descargar", MsgBoxStyle.Critical, "Error")
            ' Creates the ruta folder when it does not exist. Nothing is generated on this path.
            If System.IO.Directory.Exists(ruta) = False Then
                System.IO.Directory.CreateDirectory(ruta)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tax as a percentage of SubTotal less the Descuento amount, rounded to 2 places (halves to
    ''' even on Decimal). A zero divisor (Descuento equal to SubTotal, or a payment receipt with
    ''' SubTotal 0) gives 0.
    ''' </summary>
    Private Function Porcentaje(ByVal importe As Decimal) As Decimal
        If vSubTotal = vDescuento Then Return 0
        Return Math.Round(importe * 100 / (vSubTotal - vDescuento), 2)
    End Function

    ''' <summary>
    ''' Builds the amount-in-words text from the integer part, spelled out by CantidadLetra, and the
    ''' cents, truncated to two digits. For 1234.56 it returns "MIL DOSCIENTOS TREINTA Y CUATRO
    ''' PESOS 56/100 M.N.", and 5.07 gives "CINCO PESOS 07/100 M.N.". Convert.ToInt32 throws
    ''' OverflowException for amounts above Int32.MaxValue.
    ''' </summary>
    Private Function PrecioLetra(ByVal value As Decimal) As String
        '  se obtiene la parte entera
        Dim ent As Int32 = Convert.ToInt32(Math.Truncate(value))
        ' se obtine la parte decimal
        Dim dec As Decimal = value - ent
        ' se convierte la parte entera a letra
        Dim decLetra As String = CantidadLetra(ent)
        '  se obtiene la parte decimal en un entero
        Dim decCent As Int32 = Convert.ToInt32(Math.Truncate(dec * 100))
        ' se convierte a cadena la parte decimal
        Dim decStr As String = decCent
        ' si la parte decimal es menor a 10, se completa con cero
        If decStr.Length = 1 Then decStr = "0" + decStr
        '  se arma el mensaje
        Dim precLetra As String = decLetra + " PESOS " + decStr + "/100 M.N."
        ' se devuelve el valor
        Return precLetra
    End Function

    '--------------------------------------------------
    ' Conversión de cantidades a letra
    Private Function CantidadLetra(ByVal value As Double) As String
        ' Recursive Spanish number words. Select Case tests its cases from top to bottom, so each
        ' exact value is caught before the range that follows it. Each range splits the number
        ' into a named leading part and a remainder converted by a further call. For example, 2500
        ' reaches Is < 1000000, giving CantidadLetra(2) + " MIL" and then " QUINIENTOS" for the
        ' remainder 500.
        Dim s As String
        Select Case (value)
            Case 0
                s = "CERO"
            Case 1
                ' 1 reads as UN, so a total of 1 gives "UN PESOS" and 21 gives VEINTIUN.
                s = "UN"
            Case 2
                s = "DOS"
            Case 3
                s = "TRES"
            Case 4
                s = "CUATRO"
            Case 5
                s = "CINCO"
            Case 6
                s = "SEIS"
            Case 7
                s = "SIETE"
            Case 8
                s = "OCHO"
            Case 9
                s = "NUEVE"
            Case 10
                s = "DIEZ"
            Case 11
                s = "ONCE"
            Case 12
                s = "DOCE"
            Case 13
                s = "TRECE"
            Case 14
                s = "CATORCE"
            Case 15
                s = "QUINCE"
            ' Only 16 to 19 reach here, because 0 to 15 are matched above: 17 gives DIECI + SIETE.
            Case Is < 20
                s = "DIECI" + CantidadLetra(value - 10)
            Case 20
                s = "VEINTE"
            Case Is < 30
                ' 21 to 29 are joined into one word: 25 gives VEINTICINCO.
                s = "VEINTI" + CantidadLetra(value - 20)
            Case 30
                s = "TREINTA"
            Case 40
                s = "CUARENTA"
            Case 50
                s = "CINCUENTA"
            Case 60
                s = "SESENTA"
            Case 70
                s = "SETENTA"
            Case 80
                s = "OCHENTA"
            Case 90
                s = "NOVENTA"
            Case Is < 100
                ' The remaining values from 31 to 99 that are not whole tens become the tens word,
                ' " Y ", then the units, so 45 gives CUARENTA Y CINCO. Since value is a whole
                ' number, \ and Mod act as plain integer division and remainder.
                s = CantidadLetra(Int(value \ 10) * 10) + " Y " + CantidadLetra(value Mod 10)
            Case 100
                s = "CIEN"
            Case Is < 200
                ' 101 to 199 use CIENTO plus the rest: 115 gives CIENTO QUINCE.
                s = "CIENTO " + CantidadLetra(value - 100)
            Case 200, 300, 400, 600, 800
                ' Regular hundreds join the digit word to CIENTOS, so 300 is TRES + CIENTOS. 500,
                ' 700 and 900 are irregular and listed separately.
                s = CantidadLetra(Int(value \ 100)) + "CIENTOS"
            Case 500
                s = "QUINIENTOS"
            Case 700
                s = "SETECIENTOS"
            Case 900
                s = "NOVECIENTOS"
            Case Is < 1000
                ' Other values below 1000 split into whole hundreds and a remainder: 234 gives
                ' DOSCIENTOS plus TREINTA Y CUATRO.
                s = CantidadLetra(Int(value \ 100) * 100) + " " + CantidadLetra(value Mod 100)
            Case 1000
                s = "MIL"
            Case Is < 2000
                ' 1001 to 1999 drop the leading UN, so 1500 gives MIL QUINIENTOS.
                s = "MIL " + CantidadLetra(value Mod 1000)
            Case Is < 1000000
                s = CantidadLetra(Int(value \ 1000)) + " MIL"
                ' A numeric condition is true when non-zero, so the remainder is added only when
                ' the thousands are not exact. 3000 stays TRES MIL.
                If value Mod 1000 Then s = s + " " + CantidadLetra(value Mod 1000)
            Case 1000000
                s = "UN MILLON"
            Case Is < 2000000
                s = "UN MILLON " + CantidadLetra(value Mod 1000000)
            Case Is < 1000000000000
                ' Int(value / 1000000) is the number of whole millions, and the remainder is what
                ' is left after removing them. 2500000 gives DOS MILLONES followed by QUINIENTOS
                ' MIL, with two spaces between, because the prefix already ends in one.
                s = CantidadLetra(Int(value / 1000000)) + " MILLONES "
                If (value - Int(value / 1000000) * 1000000) Then s = s + " " + CantidadLetra(value - Int(value / 1000000) * 1000000)
            Case 1000000000000
                s = "UN BILLON"
            Case Is < 2000000000000
                s = "UN BILLON " + CantidadLetra(value - Int(value / 1000000000000) * 1000000000000)
            Case Else
                s = CantidadLetra(Int(value / 1000000000000)) + " BILLONES"
                If (value - Int(value / 1000000000000) * 1000000000000) Then s = s + " " + CantidadLetra(value - Int(value / 1000000000000) * 1000000000000)
        End Select
        Return s
    End Function
    ' Declara el evento para imprimir la leyenda en el pie de página
    Public Class PieDePaginaCfdi
        Inherits PdfPageEventHelper
        ''' <summary>
        ''' Draws bold 7-point text at y 19 and regular 6-point text at y 10, near the bottom edge.
        ''' It reads the module field version, so the footer's version text follows whichever branch
        ''' is running, and any other value draws nothing.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            ' The same DirectContent layer the invoice is drawn on, so the footer is written on
            ' top of the page content.
            Dim cb As PdfContentByte = writer.DirectContent
            ' A separate BeginText and EndText pair is possible here because every NewPage and the
            ' final Close in GeneraPDFTimbrado come after its EndText, and those are the calls
            ' that trigger this method.
            If version = "3.2" Then
                cb.BeginText()
                Dim bf As BaseFont = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                cb.SetFontAndSize(bf, 7)
                cb.SetColorFill(BaseColor.BLACK)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFDI, Ver. del comprobante: 3.2", 50, 19, 0)
                bf = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                cb.SetFontAndSize(bf, 6)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PAGINA DE INTENET DEL SAT http://sat.gob.mx", 50, 10, 0)
                cb.EndText()
            ElseIf version = "3.3" Then
                cb.BeginText()
                Dim bf As BaseFont = FontFactory.GetFont("Helvetica", 12, 1).BaseFont
                cb.SetFontAndSize(bf, 7)
                cb.SetColorFill(BaseColor.BLACK)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Este documento es una representación impresa de un CFDI, Ver. del comprobante: 3.3", 50, 19, 0)
                bf = FontFactory.GetFont("Helvetica", 12, 0).BaseFont
                cb.SetFontAndSize(bf, 6)
                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EL REGISTRO DE ESTE DOCUMENTO PUEDE SER VERIFICADO EN LA PAGINA DE INTENET DEL SAT http://sat.gob.mx", 50, 10, 0)
                cb.EndText()
            End If
        End Sub
    End Class
End Module
