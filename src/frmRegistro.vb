Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Configuration
Imports System.Net.Mail


''' <summary>
''' Registers a user and activates a license key kept in the application's config file. On load, the
''' form unwraps the "licencia" setting through three Base64 layers and shows what remains after
''' removing the current Windows account name. Registering inserts or updates a row in
''' registro_tools, then writes "account/name/phone/email" into the "clave" setting and into reg.txt
''' under modXmlToTxt.strRuta. Sending mails the same record wrapped three times in Base64.
''' Activating unwraps the typed key, saves its first digit re-wrapped as "modulo" and compares the
''' rest with "clave"; on a match it rewrites "licencia" and restarts, with CambiarUltimoUsuario as
''' the shared writer for every setting.
''' </summary>
Public Class frmRegistro
    ''' <summary>
    ''' Holds the "account/name/phone/email" record built by registration or sending;
    ''' btnEnviar_Click replaces it with its triple-Base64 form before EnvioMail reads it into the
    ''' mail body.
    ''' </summary>
    Public strDatos As String
    Private Sub frmRegistro_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ''****************************** LICENCIA ***************************************************
        Dim strClave As String
        Dim strDecodeBase64 As String
        Dim strDecodeBase64Primeros As String
        Dim strDecodeBase64Dos As String
        Dim strLimpiarMaquina As String

        ' ToString throws if the "licencia" key is absent, and FromBase64String throws on text
        ' that is not Base64; nothing here catches either, so a malformed setting stops the form
        ' from loading.
        strClave = System.Configuration.ConfigurationManager.AppSettings("licencia").ToString()
        ' Each of the three steps strips one Base64 layer as ASCII, matching the three
        ' ToBase64String calls in btnActivar_Click that build the "licencia" value.
        strDecodeBase64 = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strClave))
        strDecodeBase64Primeros = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strDecodeBase64))
        strDecodeBase64Dos = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strDecodeBase64Primeros))

        ' Removing the account name leaves only the prefix written at activation, so the label
        ' shows "Registrado" for the account that activated; under another account that account's
        ' name is not found and the full text remains.
        strLimpiarMaquina = Replace(strDecodeBase64Dos, System.Security.Principal.WindowsIdentity.GetCurrent.Name, "")
        lbLicencia.Text = "Version: " & strLimpiarMaquina


    End Sub





    Private Sub btnEnviar_Click(sender As Object, e As EventArgs)
        Try

            ' The phone is optional here, while btnRegistro_Click also requires it.
            If txtNombre.Text = "" Or txtEmail.Text = "" Then
                MsgBox("Llena todos los Campos Obligatorios", MsgBoxStyle.Exclamation, "Datos")
            Else


                ' Same record layout as btnRegistro_Click builds, so "clave" holds identical text
                ' whichever path ran last.
                strDatos = System.Security.Principal.WindowsIdentity.GetCurrent.Name & "/" & txtNombre.Text & "/" & txtTelefono.Text & "/" & txtEmail.Text

                ''' CAMBIAR AL VALOR ACTUAL
                CambiarUltimoUsuario("clave", strDatos)

                ' Three layers, each encoding the previous text with Encoding.Default; for example
                ' "a" becomes "YQ==", then "WVE9PQ==", then "V1ZFOVBRPT0=".
                Dim toBase64 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(strDatos))
                Dim toBase64remotekey2 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64))
                Dim toBase64remotekey3 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64remotekey2))
                strDatos = toBase64remotekey3

                ' EnvioMail reads strDatos and the textboxes directly, so it must run after
                ' strDatos has been replaced by the encoded form.
                EnvioMail()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds an HTML message from the form fields and strDatos and sends it through a fixed SMTP
    ''' host on port 2525 without SSL. Only SmtpException is caught here; other errors, such as a
    ''' malformed address, reach the caller's catch in btnEnviar_Click.
    ''' </summary>
    Sub EnvioMail()

        Dim mmMensaje As New System.Net.Mail.MailMessage()
        Dim objeto_mail As New Net.Mail.SmtpClient
        objeto_mail.UseDefaultCredentials = False
        objeto_mail.Credentials = New Net.NetworkCredential("soporte@proveedor.example", "<SMTP_PASSWORD>")
        objeto_mail.Host = "mail.proveedor.example"
        objeto_mail.Port = 2525
        objeto_mail.EnableSsl = False
        Try
            '' destinatario
            mmMensaje.[To].Add("claves@proveedor.example")
            '' remitente
            mmMensaje.From = New System.Net.Mail.MailAddress("soporte@proveedor.example", "TALVEBEX Tools / XMLtoTXT", System.Text.Encoding.UTF8)
            '' asunto
            mmMensaje.Subject = "key TALVEBEX Tools / XMLtoTXT"
            '' Codificacion
            mmMensaje.SubjectEncoding = System.Text.Encoding.UTF8
            '' cuerpo del mensaje
            mmMensaje.BodyEncoding = System.Text.Encoding.UTF8
            '' prioridad
            mmMensaje.Priority = System.Net.Mail.MailPriority.High
            '' Envio con formato html
            mmMensaje.IsBodyHtml = True
            ' The body is supplied only through the HTML alternate view added below, not through
            ' Body, and the textbox values are concatenated into the markup as typed.
            Dim strCuerpoMensaje As String = "" &
                "<h3>key TALVEBEX Tools / XMLtoTXT " & txtNombre.Text & "</h3>" & vbCrLf &
                "<p> Generacion de Clave </p>" & vbCrLf &
                "<ul>" & vbCrLf &
                "  <li>Nombre: " & txtNombre.Text & "</li>" & vbCrLf &
                "  <li>Telefono: " & txtTelefono.Text & "</li>" & vbCrLf &
                "  <li>Email: " & txtEmail.Text & "</li>" & vbCrLf &
                "  <li>Nombre de Equipo: " & System.Security.Principal.WindowsIdentity.GetCurrent.Name & "</li>" & vbCrLf &
                "  <li>Datos: " & strDatos & "</li>" & vbCrLf &
                "  </ul>" & vbCrLf &
                " "

            '' vista alternativa para correos que no procesan contenido enriquecido
            Dim htmlView As System.Net.Mail.AlternateView = System.Net.Mail.AlternateView.CreateAlternateViewFromString(strCuerpoMensaje, System.Text.Encoding.UTF8, "text/html")
            '' agregar vista original al MailMessage
            mmMensaje.AlternateViews.Add(htmlView)

        Catch ex As SmtpException
            MessageBox.Show(ex.ToString, "Error!", MessageBoxButtons.OK)
            Exit Sub

        End Try

        '' se envia el mensaje y se despliega el resultado de la operacion
        Try
            ' Send blocks the UI thread until the server answers; Dispose runs only when sending
            ' succeeds.
            objeto_mail.Send(mmMensaje)
            MessageBox.Show("Mensaje enviado correctamente", "Exito!", MessageBoxButtons.OK)
            objeto_mail.Dispose()
        Catch ex As SmtpException
            MessageBox.Show(ex.ToString, "Error!", MessageBoxButtons.OK)
        End Try

    End Sub


    ''' <summary>
    ''' Overwrites one existing appSettings key in the executable's config file. Settings(setName)
    ''' returns Nothing for a missing key, so the key must already exist or .Value throws. Saving
    ''' with Modified writes only changed entries, and RefreshSection makes later
    ''' ConfigurationManager.AppSettings reads, such as the comparison in btnActivar_Click, see the
    ''' new value instead of the cached one.
    ''' </summary>
    Private Sub CambiarUltimoUsuario(ByVal setName As String, ByVal usuario As String)
        Dim appSettings As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        appSettings.AppSettings.Settings(setName).Value = usuario
        appSettings.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection("appSettings")
    End Sub

    Private Sub btnActivar_Click(sender As Object, e As EventArgs) Handles btnActivar.Click

        ' Every attempt appends the raw typed key to reg.txt before any validation, whether the
        ' key turns out correct or not; a missing folder throws, and nothing in this handler
        ' catches it.
        Dim objWriter As New System.IO.StreamWriter(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
        objWriter.WriteLine(txtClave.Text.Trim)
        objWriter.Close()

        'Decodicar base de clave
        ''****************************** COMPARAR CLAVE RECIBIDA  ***************************************************
        Dim strClave As String
        Dim strDecodeBase64 As String
        Dim strDecodeBase64Primeros As String
        Dim strDecodeBase64Dos As String
        Dim strOpcion As Integer
        Dim strNuevoCeros As String

        strClave = txtClave.Text.Trim
        ' Same three-layer decode as frmRegistro_Load; text that is not Base64 throws here without
        ' a handler.
        strDecodeBase64 = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strClave))
        strDecodeBase64Primeros = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strDecodeBase64))
        strDecodeBase64Dos = System.Text.ASCIIEncoding.ASCII.GetString(System.Convert.FromBase64String(strDecodeBase64Primeros))
        strOpcion = CInt(Mid(strDecodeBase64Dos, 1, 1))

        ' The digit is re-wrapped in three Base64 layers, the same scheme used for the other
        ' settings.
        Dim toBase64str1 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(CStr(strOpcion)))
        Dim toBase64str2 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64str1))
        Dim toBase64str3 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64str2))
        strNuevoCeros = toBase64str3

        '' SE GUARDARA LA OPCION EN BASE 64 ULTIMO
        CambiarUltimoUsuario("modulo", strNuevoCeros)


        ' Mid with a length past the end returns everything from the second character on, so this
        ' compares the whole remainder with the stored "clave" record.
        If Mid(strDecodeBase64Dos, 2, strDecodeBase64Dos.Length) = System.Configuration.ConfigurationManager.AppSettings("clave").ToString() Then

            ''********************************** CODIFICAR A BASE64 LICENCIA *********************************************************''
            Dim toBase64remotekey4 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes("Registrado" & System.Security.Principal.WindowsIdentity.GetCurrent.Name))
            Dim toBase64remotekey5 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64remotekey4))
            Dim toBase64remotekey6 As String = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(toBase64remotekey5))
            CambiarUltimoUsuario("licencia", toBase64remotekey6)

            '' se actualizaran los ultimo datos
            CambiarUltimoUsuario("correo", txtEmail.Text)

            MsgBox("Activacion Correcta, se reiniciara la aplicacion", MsgBoxStyle.Information, "Registro")
            ' Restarting reloads the config, so the new "licencia" value is read at the next load.
            Application.Restart()
        Else
            ' An empty "clave" means neither registration nor sending has stored a record yet, so
            ' there is nothing a key could match.
            If System.Configuration.ConfigurationManager.AppSettings("clave").ToString() = "" Then
                MsgBox("Favor de Enviar tus Datos para recibir la Clave de Activacion", MsgBoxStyle.Information, "Registro")
            Else
                MsgBox("Clave Incorrecta, Ingresa una Clave Valida", MsgBoxStyle.Exclamation, "Registro")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up registro_tools by trimmed email. With no row, it asks for confirmation, requires
    ''' all three fields and inserts; with a row, it asks again and updates name, phone and account.
    ''' Both branches store the record in "clave" and recreate reg.txt.
    ''' </summary>
    Private Sub btnRegistro_Click(sender As Object, e As EventArgs) Handles btnRegistro.Click
        Dim cn As MySqlConnection
        Dim con As MySqlCommand
        Dim da As MySqlDataAdapter
        Dim dt As DataTable
        Dim ds As DataSet

        cn = New MySqlConnection
        con = New MySqlCommand
        da = New MySqlDataAdapter
        dt = New DataTable
        ds = New DataSet

        Try
            cn.ConnectionString = modXmlToTxt.strconexion
            con.CommandText = "SELECT * FROM registro_tools WHERE correo = @correo;"
            con.Parameters.AddWithValue("@correo", txtEmail.Text.Trim)
            cn.Open()
            con.Connection = cn
            da.SelectCommand = con
            ' The table is named "0" but is read back by index 0 below.
            da.Fill(ds, "0")
            Dim a As Integer = ds.Tables(0).Rows.Count
            If a = 0 Then
                Dim Dialogresult As DialogResult
                Dialogresult = MessageBox.Show("Guardar Cuenta en Sistema", "Guardar", MessageBoxButtons.YesNo)
                If Dialogresult = DialogResult.Yes Then
                    ' All three fields must be filled before the insert.
                    If txtNombre.Text <> String.Empty And txtEmail.Text <> String.Empty And txtTelefono.Text <> String.Empty Then
                        con.Connection = cn
                        con.CommandText = "INSERT INTO registro_tools (NOMBRE,CORREO,TELEFONO,EQUIPO,FECHA_REGISTRO)VALUES(@nombre,@correo,@telefono,@equipo,@fecha)"
                        ' The SELECT's @correo parameter is still on the reused command; clearing
                        ' prevents a duplicate parameter name.
                        con.Parameters.Clear()
                        con.Parameters.AddWithValue("@nombre", txtNombre.Text)
                        con.Parameters.AddWithValue("@correo", txtEmail.Text)
                        con.Parameters.AddWithValue("@telefono", txtTelefono.Text)
                        con.Parameters.AddWithValue("@equipo", System.Security.Principal.WindowsIdentity.GetCurrent.Name)
                        ' The date is stored as day/month/year text, not as a date value.
                        con.Parameters.AddWithValue("@fecha", Format(Now(), "dd/MM/yyyy"))
                        con.ExecuteNonQuery()

                        strDatos = System.Security.Principal.WindowsIdentity.GetCurrent.Name & "/" & txtNombre.Text & "/" & txtTelefono.Text & "/" & txtEmail.Text
                        CambiarUltimoUsuario("clave", strDatos)

                        ''TXT
                        If File.Exists(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt") Then
                            File.Delete(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")

                            Dim crearConfiguracion As FileStream = File.Create(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
                            crearConfiguracion.Close()
                            Dim objWriter As New System.IO.StreamWriter(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
                            objWriter.WriteLine(strDatos)
                            objWriter.WriteLine(txtEmail.Text)
                            objWriter.Close()

                        ElseIf File.Exists(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt") = False Then
                            Dim crearConfiguracion As FileStream = File.Create(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
                            crearConfiguracion.Close()
                            Dim objWriter As New System.IO.StreamWriter(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
                            objWriter.WriteLine(strDatos)
                            objWriter.WriteLine(txtEmail.Text)
                            objWriter.Close()

                        End If

                    Else
                        MsgBox("Llena todos los Campos Obligatorios", MsgBoxStyle.Critical, "Alerta")
                        Exit Sub
                    End If
                Else : Exit Sub
                End If

                ' Reached only after the insert path completes; the early Exit Sub calls skip it.
                MsgBox("Registro Guardado", MsgBoxStyle.Information, "Registro")

            Else
                Dim opc As MsgBoxResult = MsgBox("Ya Existe el Registro, ¿Deceas actualizar tus informacion en sistema? , verifica que tus datos sean exactamente iguales a tu registro pasado y el mismo EQUIPO", MsgBoxStyle.YesNo, "Nuevo Registro")
                ' Any answer other than No proceeds, which with a YesNo box means Yes.
                If opc <> MsgBoxResult.No Then
                    con.CommandText = "UPDATE registro_tools SET NOMBRE = @nombre, TELEFONO = @telefono, EQUIPO = @equipo WHERE CORREO = @correo"
                    con.Parameters.Clear()
                    con.Parameters.AddWithValue("@nombre", txtNombre.Text)
                    con.Parameters.AddWithValue("@telefono", txtTelefono.Text)
                    con.Parameters.AddWithValue("@equipo", System.Security.Principal.WindowsIdentity.GetCurrent.Name)
                    con.Parameters.AddWithValue("@correo", txtEmail.Text.Trim)
                    con.ExecuteNonQuery()
                    strDatos = System.Security.Principal.WindowsIdentity.GetCurrent.Name & "/" & txtNombre.Text & "/" & txtTelefono.Text & "/" & txtEmail.Text
                    CambiarUltimoUsuario("clave", strDatos)

                    ''TXT
                    If File.Exists(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt") Then
                        File.Delete(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
                        Dim crearConfiguracion As FileStream = File.Create(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
                        crearConfiguracion.Close()
                        Dim objWriter As New System.IO.StreamWriter(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
                        objWriter.WriteLine(strDatos)
                        objWriter.Close()
                    ElseIf File.Exists(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt") = False Then
                        Dim crearConfiguracion As FileStream = File.Create(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
                        crearConfiguracion.Close()
                        Dim objWriter As New System.IO.StreamWriter(modXmlToTxt.strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt", True)
                        objWriter.WriteLine(strDatos)
                        objWriter.WriteLine(txtEmail.Text)
                        objWriter.Close()
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox("Error" & ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ' Finally runs on every exit, including the Exit Sub calls inside Try, so the
            ' connection is closed whichever branch ran.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

    End Sub

    Private Sub txtTelefono_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelefono.KeyPress
        ' Only digits and backspace (Chr(8)) pass; any other key is discarded by overwriting
        ' KeyChar before the textbox handles it.
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub
End Class
