Imports System.Drawing.Bitmap
Imports System.Drawing.Image
Imports System.Configuration
Imports System.IO
Imports System.Globalization
Imports System.Threading


''' <summary>
''' MDI container form whose toolbar buttons open the child forms, load invoice XML and COI policy
''' files into frmXmlToTxt's grid, and export that grid as TXT, CSV, Excel, drafts or PDF. Most
''' handlers do no work themselves: they set shared fields such as ruta, NomArchivo, DELIMITADOR and
''' strProceso, then call a routine that reads those fields. So the assignments before each call
''' must stay in place and keep their order.
''' </summary>
Public Class mdiXmlToTxt
    ''' <summary>
    ''' Startup order: recolor the MDI area, decode the license, call cargarFiles, switch the
    ''' culture, call generarArchivo_procesos, write the logo, then decode the module setting that
    ''' decides which buttons are enabled.
    ''' </summary>
    Private Sub mdiXmlToTxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every control is cast to MdiClient. Non-MDI controls throw InvalidCastException, which
        ' is swallowed, so only the MDI client area takes the form's BackColor.
        For Each ctl As Control In Me.Controls
            Try
                Dim mdi As MdiClient = ctl
                mdi.BackColor = Me.BackColor
            Catch ex As InvalidCastException

            End Try
        Next

        ' The licencia setting is Base64-decoded to ASCII three times in a row. Every occurrence
        ' of the current Windows account name is then removed. The click handlers compare the
        ' result with "Prueba" and "Registrado", so the stored text matches one of those words
        ' only after the account name is stripped out.
        Dim Base64Skrimble = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(ConfigurationManager.AppSettings("licencia").ToString()))
        Dim SkrimbleDos = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(Base64Skrimble))
        Dim SrkimbleTres = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(SkrimbleDos))
        licencia = Replace(SrkimbleTres, System.Security.Principal.WindowsIdentity.GetCurrent.Name, "")


        ' This runs before the culture change below, so it works under the culture that was in
        ' effect at startup.
        cargarFiles()

        ' Later CDec, Format and InputBox parsing on this thread use this culture. Dates use
        ' dd/MM/yyyy, the decimal mark is a dot and the group mark is a comma, so "1,234.50"
        ' becomes 1234.5.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator = ","
        Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator = ","

        generarArchivo_procesos()

        ' Writes the embedded logo to disk only when it is not already there.
        descargarImagen()

        ' The modulo setting goes through the same triple Base64 decoding. The decoded value picks
        ' the registration check or one of the button layouts below.
        Dim B64 = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(ConfigurationManager.AppSettings("modulo").ToString()))
        Dim B64Dos = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(B64))
        Dim B64Tres = New System.Text.ASCIIEncoding().GetString(Convert.FromBase64String(B64Dos))

        ' An empty module value means registration is checked instead of changing buttons. If
        ' reg.txt is missing, nothing happens and the buttons keep their designer state.
        If B64Tres = "" Then
            Try
                If File.Exists(strRuta.Trim() + "\TALVEBEX_Tools\Xml To Txt\reg.txt") Then
                    ' The first line, trimmed, becomes claveRegistro. An empty file makes ReadLine
                    ' return Nothing, Trim then throws, and the Catch shows the same registration
                    ' prompt as a blank line does.
                    Dim objReader As New System.IO.StreamReader(strRuta.Trim() + "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
                    claveRegistro = objReader.ReadLine().Trim()
                    objReader.Close()
                    If claveRegistro <> String.Empty Then
                        reactivarSistemas()
                    Else
                        MsgBox("Para poder utilizar la aplicacion es necesario que la registres", MsgBoxStyle.Information, "Registro")
                    End If
                End If
            Catch ex As Exception
                MsgBox("Para poder utilizar la aplicacion es necesario que la registres", MsgBoxStyle.Information, "Registro")
            End Try

        ElseIf B64Tres = 0 Then
            btnAbrirXmlPdf.Enabled = False
            btnConfiguracion.Enabled = False
            btnXmlToTxt.Enabled = True
        ElseIf B64Tres = 1 Then
            btnAbrirXmlPdf.Enabled = True
            btnConfiguracion.Enabled = True
            btnXmlToTxt.Enabled = True
        ElseIf B64Tres = 2 Then
            btnAbrirXmlPdf.Enabled = True
            btnConfiguracion.Enabled = True
            btnXmlToTxt.Enabled = False
        End If


    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Application.Exit()
    End Sub

    Private Sub btnXmlToTxt_Click(sender As Object, e As EventArgs) Handles btnXmlToTxt.Click
        ' Uses the default form instance, so repeated clicks show the same child window and keep
        ' its grid rows.
        frmXmlToTxt.MdiParent = Me
        frmXmlToTxt.Show()
    End Sub

    Private Sub btnAbrirXml_Click(sender As Object, e As EventArgs) Handles btnAbrirXml.Click

        ' Both combo boxes must have text before any file is read. Or evaluates both sides, and
        ' either one being empty stops the handler.
        If frmXmlToTxt.cboTipoPoliza.Text = "" Or frmXmlToTxt.cboTipoDoc.Text = "" Then
            MsgBox("Selecciona un tipo de poliza y un tipo de documento", MsgBoxStyle.Information, "Alerta")
        Else

            frmXmlToTxt.txtTotal.BackColor = Color.White

            ' Trial mode allows a single file. Once the grid holds any row, the button is disabled
            ' and no dialog is shown.
            If licencia = "Prueba" Then

                If frmXmlToTxt.dgvXml.RowCount >= 1 Then
                    btnAbrirXml.Enabled = False
                    MsgBox("Registra El softwate para Agregar mas XML", MsgBoxStyle.Information, "Registro")
                    Exit Sub
                End If

                OpenFileDialog1.Filter = "Archivos XML (*.xml)|*.xml"
                OpenFileDialog1.Multiselect = False
                OpenFileDialog1.FileName = "Factura en XML"
                'Muestra OpenFileDialog1
                Dim result As DialogResult = OpenFileDialog1.ShowDialog()
                'Comprueba el Boton de OpenFileDialog1
                If DialogResult.OK = result Then
                    'Obtiene la ruta completa del archivo seleccionado
                    Dim strArchivo As String = OpenFileDialog1.FileName
                    'Obtiene los archivos seleccionados
                    Dim strArchivos() As String = OpenFileDialog1.FileNames

                    For Each strArchivo In strArchivos
                        Try
                            ruta = strArchivo
                            ' With Multiselect off, FileName and the loop variable are the same
                            ' path, so taking the name from the dialog gives the same result.
                            NomArchivo = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
                            extraerXml()
                        Catch ex As Exception
                            ' On failure, four entries are logged in order: today's date, the file
                            ' path, the message, and a carriage return as a separator. The loop
                            ' then moves on to the next file.
                            strProceso = Format(Date.Today, "dd-MM-yyyy")
                            agregar_proceso()
                            strProceso = strArchivo
                            agregar_proceso()
                            strProceso = "Error:" + ex.Message
                            agregar_proceso()
                            strProceso = vbCr
                            agregar_proceso()
                        End Try
                    Next strArchivo

                End If
            ElseIf licencia = "Registrado" Then
                ' Registered mode allows multi-select. Each file is parsed on its own and a
                ' failing file does not stop the rest. Any other licencia value falls through both
                ' branches and does nothing.
                btnAbrirXml.Enabled = True
                OpenFileDialog1.Filter = "Archivos XML (*.xml)|*.xml"
                OpenFileDialog1.Multiselect = True
                OpenFileDialog1.FileName = "Factura en XML"
                'Muestra OpenFileDialog1
                Dim result As DialogResult = OpenFileDialog1.ShowDialog()
                'Comprueba el Boton de OpenFileDialog1
                If DialogResult.OK = result Then
                    'Obtiene la ruta completa del archivo seleccionado
                    Dim strArchivo As String = OpenFileDialog1.FileName
                    'Obtiene los archivos seleccionados
                    Dim strArchivos() As String = OpenFileDialog1.FileNames

                    For Each strArchivo In strArchivos
                        Try
                            ruta = strArchivo
                            NomArchivo = Path.GetFileNameWithoutExtension(strArchivo)
                            extraerXml()
                        Catch ex As Exception
                            strProceso = Format(Date.Today, "dd-MM-yyyy")
                            agregar_proceso()
                            strProceso = NomArchivo
                            agregar_proceso()
                            strProceso = "Error:" + ex.Message
                            agregar_proceso()
                            strProceso = vbCr
                            agregar_proceso()
                        End Try

                    Next strArchivo

                End If
            End If
        End If

    End Sub

    Private Sub btnGenerarTxt_Click(sender As Object, e As EventArgs) Handles btnGenerarTxt.Click

        ' The grid row count may not exceed the files quota. For example, with files = 5, a sixth
        ' row blocks generation before any validation or dialog.
        If frmXmlToTxt.dgvXml.RowCount > files Then
            MsgBox("No tienes suficientes FILES para generar tu TXT, Adquiere mas con tu Proveedor... Total de FILES Actuales: " + files, MsgBoxStyle.Critical, "Files")
            Exit Sub
        End If

        Try


            Dim iva As String
            Dim total As String
            For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
                ' Each row must balance: cells 14+16+18+20 minus 22, 24 and 26 must equal cell 12.
                ' For example, 100+16+0+0−0−0−0 = 116 against a total of 116 passes. The first row
                ' that fails stops the export and is reported with a 1-based row number.
                If (CDec(row.Cells(14).Value) +
                CDec(row.Cells(16).Value) +
                CDec(row.Cells(18).Value) +
                CDec(row.Cells(20).Value) -
                CDec(row.Cells(22).Value) -
                CDec(row.Cells(24).Value) -
                CDec(row.Cells(26).Value) -
                CDec(row.Cells(12).Value) = 0) Then
                    iva = (CDec(row.Cells(14).Value) +
                    CDec(row.Cells(16).Value) +
                    CDec(row.Cells(18).Value) +
                    CDec(row.Cells(20).Value) -
                    CDec(row.Cells(22).Value) -
                    CDec(row.Cells(24).Value) -
                    CDec(row.Cells(26).Value))

                    total = CDec(row.Cells(12).Value)

                Else
                    MsgBox("Error al hacer balance, Checa que los importes esten correctos en el renglon " & row.Index + 1, MsgBoxStyle.Critical, "Balance")
                    Exit Sub
                End If

            Next

            ' A second full pass runs only after every row has balanced. An empty or unset
            ' policy-number cell in column 2 stops the export.
            For Each row As DataGridViewRow In frmXmlToTxt.dgvXml.Rows
                If row.Cells(2).Value = "" Then
                    MsgBox("Es necesario llenar el numeros de poliza, fila: " & row.Index + 1, MsgBoxStyle.Critical, "Numero de Poliza")
                    Exit Sub
                End If
            Next

            ' The suggested name is the date as ddMMyyyy, then "_", strRfcEmisor, "_Poliza", the
            ' policy type and the policy number, inside the TXTs folder.
            SaveFileDialog1.InitialDirectory = strRuta + "\TALVEBEX_Tools\Xml To Txt\TXTs\"
            SaveFileDialog1.Filter = "Texto Delimitado por espacios (*.txt)|*.txt|CSV (Delimitado por comas)|*.csv"
            SaveFileDialog1.FileName = Format(Date.Today, "ddMMyyyy") + "_" + strRfcEmisor + "_Poliza" + frmXmlToTxt.cboTipoPoliza.Text + frmXmlToTxt.txtNumPoliza.Text
            Dim result As DialogResult = SaveFileDialog1.ShowDialog()
            If DialogResult.OK = result Then
                Dim rutaguarda As String = SaveFileDialog1.FileName
                ruta = rutaguarda
                ' FilterIndex is 1-based and follows the order of the Filter string: 1 is
                ' space-delimited TXT and 2 is comma CSV. ruta now holds the output path, and any
                ' existing file is deleted so generarTxt starts from an empty file.
                If SaveFileDialog1.FilterIndex = 1 Then
                    DELIMITADOR = Space(1)

                ElseIf SaveFileDialog1.FilterIndex = 2 Then
                    DELIMITADOR = ","
                End If
                If File.Exists(ruta) Then
                    File.Delete(ruta)
                End If
                generarTxt()
            End If
        Catch ex As Exception
            MsgBox("Error:" + ex.Message, MsgBoxStyle.Information, "Error")
        End Try
    End Sub
    Private Sub btnContacto_Click(sender As Object, e As EventArgs) Handles btnContacto.Click
        MsgBox("Soporte en" & vbCr & "soporte@empresa.example" & vbCr & vbCr & "Para Ventas" & vbCr & "ventas@empresa.example" & vbCr & vbCr &
               "o a los Tel:", MsgBoxStyle.Information, "Contacto")
    End Sub

    Private Sub btnRegistro_Click(sender As Object, e As EventArgs) Handles btnRegistro.Click
        frmRegistro.MdiParent = Me
        frmRegistro.Show()
    End Sub
    Private Sub btnAcercaDe_Click(sender As Object, e As EventArgs) Handles btnAcercaDe.Click
        frmAcerca.ShowDialog()
    End Sub

    Private Sub btnNumCuentas_Click(sender As Object, e As EventArgs) Handles btnNumCuentas.Click
        frmNumCuentas.MdiParent = Me
        frmNumCuentas.Show()
    End Sub

    Private Sub btnGuardarCuentas_Click(sender As Object, e As EventArgs) Handles btnGuardarCuentas.Click

        frmNumCuentas.CambiarClave("cuentaImporte", frmNumCuentas.txtCuentaImporte.Text)
        frmNumCuentas.CambiarClave("cuentaBanco", frmNumCuentas.txtCuentaBanco.Text)
        frmNumCuentas.CambiarClave("cuentaIva", frmNumCuentas.txtCuentaIva.Text)
        frmNumCuentas.CambiarClave("cuentaIsr", frmNumCuentas.txtCuentaIsr.Text)
        frmNumCuentas.CambiarClave("cuentaIeps", frmNumCuentas.txtCuentaIeps.Text)
        frmNumCuentas.CambiarClave("cuentaIvaRetencion", frmNumCuentas.txtIvaRetenciones.Text)
        frmNumCuentas.CambiarClave("cuentaIsrRetencion", frmNumCuentas.txtIsrRetenciones.Text)
        frmNumCuentas.CambiarClave("cuentaIepsRetencion", frmNumCuentas.txtIepsRetenciones.Text)
        MsgBox("Se Guardaron las Cuentas Correctamente", MsgBoxStyle.Information, "Cuentas")
        frmNumCuentas.cargarCuentas()
    End Sub

    Private Sub btnTutorial_Click(sender As Object, e As EventArgs) Handles btnTutorial.Click
        frmTutorial.MdiParent = Me
        frmTutorial.Show()
    End Sub

    Private Sub btnGenerarXls_Click(sender As Object, e As EventArgs) Handles btnGenerarXls.Click
        MsgBox("Se esta generando el documento en Excel, no cerrar la aplicacion hasta que finalice", MsgBoxStyle.Information, "Generacion de Excel")
        ' dgvExcel points to the same grid object, not a copy. The worker reads it from another
        ' thread, and the 10000 argument is never read by DoWork. A click while the worker is busy
        ' only shows the message.
        dgvExcel = frmXmlToTxt.dgvXml
        If Not Me.bgWorkExcel.IsBusy Then Me.bgWorkExcel.RunWorkerAsync(10000)
    End Sub

    Private Sub btnGuardarBorrador_Click(sender As Object, e As EventArgs) Handles btnGuardarBorrador.Click
        generarBorrador()
    End Sub

    Private Sub btnAbrirBorrador_Click(sender As Object, e As EventArgs) Handles btnAbrirBorrador.Click
        ' Drafts use ";" for TXT and "," for CSV, which differs from the space used by the TXT
        ' export. Here ruta gets the folder, not the full path; the full path goes into
        ' rutaBorrador.
        OpenFileDialog1.Filter = "Archivos TXT (*.txt)|*.txt|CSV (Delimitado por comas)|*.CSV"

        OpenFileDialog1.InitialDirectory = strRuta.Trim() + "\TALVEBEX_Tools\Xml To Txt\Borradores\"

        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        'Comprueba el Boton de OpenFileDialog1
        If DialogResult.OK = result Then
            'Obtiene la ruta completa del archivo seleccionado
            Dim strArchivo As String = OpenFileDialog1.FileName

            ruta = Path.GetDirectoryName(OpenFileDialog1.FileName)
            NomArchivo = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
            rutaBorrador = strArchivo

            If OpenFileDialog1.FilterIndex = 1 Then
                DELIMITADOR = ";"

            ElseIf OpenFileDialog1.FilterIndex = 2 Then
                DELIMITADOR = ","
            End If

            abrirBorrador()

        End If
    End Sub

    ''' <summary>
    ''' Three-step wizard: pick the XML files, optionally pick an output folder, then convert each
    ''' file. The counter counts only successful conversions. A failing file shows its error and the
    ''' loop continues.
    ''' </summary>
    Private Sub btnAbrirXmlPdf_Click(sender As Object, e As EventArgs) Handles btnAbrirXmlPdf.Click

        Dim contArchivos As Integer = 0

        'Manda un mensaje con instrucciones
        MsgBox("Bienvenido al Asistente de XML To PDF, Selecciona los archivos XML que deceas convertir a PDF", MsgBoxStyle.Information, "XML To PDF - Paso 1/3")

        OpenFileDialog1.Filter = "Archivos XML (*.xml)|*.xml"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FileName = "Factura en XML"
        'Muestra OpenFileDialog1
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        'Comprueba el Boton de OpenFileDialog1
        If DialogResult.OK = result Then
            Dim strArchivo As String = OpenFileDialog1.FileName
            Dim response = MsgBox("Quieres cambiar la carpeta destino", MsgBoxStyle.YesNo, "XML To PDF - Paso 2/3")

            ' If the user answers Yes but cancels the folder dialog, pathFolder keeps whatever
            ' value it had before.
            If response = vbYes Then
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    pathFolder = FolderBrowserDialog1.SelectedPath
                End If
            Else
                pathFolder = Path.GetDirectoryName(OpenFileDialog1.FileName)
            End If

            ' pathArchivo and NombreXml must be set before each GeneraPDFTimbrado call, because
            ' that routine reads them rather than taking parameters.
            For Each strArchivo In OpenFileDialog1.FileNames
                Try
                    pathArchivo = strArchivo
                    NombreXml = Path.GetFileNameWithoutExtension(strArchivo)
                    GeneraPDFTimbrado()
                    contArchivos = contArchivos + 1
                Catch ex As Exception
                    MsgBox("Error: " + ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            Next
            MsgBox("Se generaron " & contArchivos & " PDFs correctamente en la ruta: " & pathFolder, MsgBoxStyle.Information, "XML To PDF - Paso 3/3")
        End If
    End Sub

    Public Sub descargarImagen()
        ' The resource bitmap is saved as JPEG only on first run. File.Create needs the Logos
        ' folder to exist already.
        If Not System.IO.File.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos\talvebexCfdi.jpg") Then

            Dim Imagen As Drawing.Bitmap
            Imagen = My.Resources.talvebexCfdi
            Using archivo As FileStream = File.Create(strRuta + "\TALVEBEX_Tools\Xml To Txt\Logos\talvebexCfdi.jpg")
                Imagen.Save(archivo, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using

        End If

    End Sub

    Private Sub btnConfiguracion_Click(sender As Object, e As EventArgs) Handles btnConfiguracion.Click
        frmConfiguracion.MdiParent = Me
        frmConfiguracion.Show()
    End Sub

    Private Sub btnFormaPagos_Click(sender As Object, e As EventArgs) Handles btnFormaPagos.Click
        ' The forms-of-payment report is built first, then the PDF is generated from it.
        reporte_formaPagos()
        pdf_formasPago()

    End Sub

    Private Sub btnAbrirPolizaCoi_Click(sender As Object, e As EventArgs) Handles btnAbrirPolizaCoi.Click
        If frmXmlToTxt.cboTipoPoliza.Text = "" Or frmXmlToTxt.cboTipoDoc.Text = "" Then
            MsgBox("Selecciona un tipo de poliza y un tipo de documento", MsgBoxStyle.Information, "Alerta")
        Else
            frmXmlToTxt.txtTotal.BackColor = Color.White

            ' Importing a COI policy is only possible in registered mode. Trial mode only gets the
            ' prompt, and any other licencia value does nothing.
            If licencia = "Prueba" Then
                MsgBox("Registra El softwate", MsgBoxStyle.Information, "Registro")
            ElseIf licencia = "Registrado" Then

                btnAbrirXml.Enabled = True
                ' Single .txt selection. The same four-entry error log as the XML import is
                ' written if extraerPolizaCoi throws.
                OpenFileDialog1.Filter = "Archivos XML (*.txt)|*.txt"
                OpenFileDialog1.Multiselect = False
                OpenFileDialog1.FileName = "Poliza COI"
                'Muestra OpenFileDialog1
                Dim result As DialogResult = OpenFileDialog1.ShowDialog()
                'Comprueba el Boton de OpenFileDialog1
                If DialogResult.OK = result Then
                    'Obtiene la ruta completa del archivo seleccionado
                    Dim strArchivo As String = OpenFileDialog1.FileName
                    'Obtiene los archivos seleccionados
                    Dim strArchivos() As String = OpenFileDialog1.FileNames

                    For Each strArchivo In strArchivos
                        Try
                            ruta = strArchivo
                            NomArchivo = Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
                            extraerPolizaCoi()

                        Catch ex As Exception
                            strProceso = Format(Date.Today, "dd-MM-yyyy")
                            agregar_proceso()
                            strProceso = NomArchivo
                            agregar_proceso()
                            strProceso = "Error:" + ex.Message
                            agregar_proceso()
                            strProceso = vbCr
                            agregar_proceso()
                        End Try

                    Next strArchivo

                End If
            End If
        End If
    End Sub

    Private Sub btnAgregarFila_Click(sender As Object, e As EventArgs) Handles btnAgregarFila.Click
        ' Adds a row with only the first cell filled, set to today's date as dd/MM/yyyy. The other
        ' cells start empty until the user types.
        frmXmlToTxt.dgvXml.Rows.Add(Format(Date.Today, "dd/MM/yyyy"))
    End Sub

    Private Sub btnSuma_Click(sender As Object, e As EventArgs) Handles btnSuma.Click
        Try
            ' Both InputBox answers are parsed with CDec under the culture set at load. Cancel
            ' returns "", CDec throws, and the swallowed exception leaves the cell unchanged. The
            ' same happens when there is no current cell.
            frmXmlToTxt.dgvXml.CurrentCell.Value = CDec(InputBox("Introduce el Primer valor", "Suma")) + CDec(InputBox("Introduce el Segundo valor", "Suma"))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnResta_Click(sender As Object, e As EventArgs) Handles btnResta.Click
        Try
            ' Subtracts the second value from the first. Order matters: 10 then 3 stores 7.
            frmXmlToTxt.dgvXml.CurrentCell.Value = CDec(InputBox("Introduce el Primer valor", "Resta")) - CDec(InputBox("Introduce el Segundo valor", "Resta"))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnProducto_Click(sender As Object, e As EventArgs) Handles btnProducto.Click
        Try
            ' Math.Round on Decimal rounds midpoints to even, so 2.5 × 0.5 = 1.25 is stored as
            ' 1.2, not 1.3.
            frmXmlToTxt.dgvXml.CurrentCell.Value = Math.Round(CDec(InputBox("Introduce el Primer valor", "Producto")) * CDec(InputBox("Introduce el Segundo valor", "Producto")), 2)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDivision_Click(sender As Object, e As EventArgs) Handles btnDivision.Click
        Try
            ' A zero divisor throws DivideByZeroException for Decimal. It is swallowed, so the
            ' cell keeps its old value.
            frmXmlToTxt.dgvXml.CurrentCell.Value = Math.Round(CDec(InputBox("Introduce el Primer valor", "Division")) / CDec(InputBox("Introduce el Segundo valor", "Divicion")), 2)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on a background thread-pool thread, reading the grid captured in dgvExcel when the
    ''' button was clicked.
    ''' </summary>
    Private Sub bgWorkExcel_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bgWorkExcel.DoWork
        GridAExcel(dgvExcel)
    End Sub

End Class
