Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: each test gets a new data folder and the shipped settings, and opens the
''' program's windows as the program opens them.
''' </summary>
Public MustInherit Class Prueba
    Implements IDisposable

    Protected Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "xmltotxt-pruebas")
    Protected Shared ReadOnly Datos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datos")
    ''' <summary>Where the desktop stand-in of the tests lists each file handed to xdg-open.</summary>
    Protected Shared ReadOnly Abiertos As String = Path.Combine(Path.GetTempPath(), "xmltotxt-escritorio", "abiertos.txt")
    Private Shared ReadOnly archivoConfig As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).FilePath
    Private Shared ReadOnly configOriginal As String = File.ReadAllText(archivoConfig)

    ''' <summary>The program's default form instances, which are kept per thread.</summary>
    Friend ReadOnly Property Formas As Global.XmlToTxt.My.MyProject.MyForms
        Get
            Return Global.XmlToTxt.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Puts an xdg-open first on the PATH that only lists the file, so that no viewer or editor of
    ''' this machine is started by the tests.
    ''' </summary>
    Shared Sub New()
        Dim escritorio As String = Path.GetDirectoryName(Abiertos)
        Directory.CreateDirectory(escritorio)
        File.WriteAllText(Path.Combine(escritorio, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Abiertos & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(escritorio, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", escritorio & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Sub New()
        File.Delete(Abiertos)
        File.WriteAllText(archivoConfig, configOriginal)
        Global.XmlToTxt.ConfigurationManager.RefreshSection("appSettings")
        If Directory.Exists(Carpeta) Then Directory.Delete(Carpeta, True)
        Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("SystemDrive", Carpeta)
    End Sub

    ''' <summary>Starts the program as its users do, without waiting out the splash.</summary>
    Friend Function Iniciar(ParamArray respuestas() As Object) As mdiXmlToTxt
        Formas.frmCargar.Show()
        Formas.frmCargar.Close()
        Using New Dialogos(respuestas)
            Formas.mdiXmlToTxt.Show()
        End Using
        Return Formas.mdiXmlToTxt
    End Function

    ''' <summary>The licence and module state that a valid activation of module 1 leaves.</summary>
    Friend Function IniciarRegistrado() As mdiXmlToTxt
        Dim mdi As mdiXmlToTxt = Iniciar()
        licencia = "Registrado"
        mdi.btnXmlToTxt.Enabled = True
        mdi.btnAbrirXmlPdf.Enabled = True
        mdi.btnConfiguracion.Enabled = True
        Return mdi
    End Function

    Friend Function AbrirVentana(mdi As mdiXmlToTxt, Optional tipoPoliza As Integer = 0, Optional tipoDoc As String = "Emisor") As frmXmlToTxt
        mdi.btnXmlToTxt.PerformClick()
        Dim ventana As frmXmlToTxt = Formas.frmXmlToTxt
        ventana.cboTipoPoliza.SelectedIndex = tipoPoliza
        ventana.cboTipoDoc.Text = tipoDoc
        ventana.txtNumPoliza.Text = "7"
        Return ventana
    End Function

    ''' <summary>Clicks a button and answers what it opens; gives back the message boxes' texts.</summary>
    Friend Shared Function Clic(boton As Button, ParamArray respuestas() As Object) As List(Of String)
        Using dialogos As New Dialogos(respuestas)
            boton.PerformClick()
            Application.DoEvents()
            Return dialogos.Mensajes
        End Using
    End Function

    Friend Function AbrirXml(mdi As mdiXmlToTxt, ParamArray archivos() As String) As List(Of String)
        Dim mensajes As New List(Of String)
        For Each archivo In archivos
            mensajes.AddRange(Clic(mdi.btnAbrirXml, Path.Combine(Datos, archivo)))
        Next
        Return mensajes
    End Function

    ''' <summary>Raises a control's event through its protected On… method, as a user's action would.</summary>
    Friend Shared Sub Evento(control As Control, metodo As String, argumentos As EventArgs)
        control.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {argumentos.GetType()}, Nothing).Invoke(control, {argumentos})
    End Sub

    Friend Shared Sub Ajustar(clave As String, valor As String)
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        config.AppSettings.Settings(clave).Value = valor
        config.Save(ConfigurationSaveMode.Modified)
        Global.XmlToTxt.ConfigurationManager.RefreshSection("appSettings")
    End Sub

    ''' <summary>The files handed to the desktop so far, once xdg-open has had time to list them.</summary>
    Friend Shared Function EsperarAbiertos() As String()
        Dim limite As Date = Now.AddSeconds(10)
        While Not File.Exists(Abiertos) AndAlso Now < limite
            Threading.Thread.Sleep(50)
        End While
        Return File.ReadAllLines(Abiertos)
    End Function

    Friend Shared Function Sql(comando As String, ParamArray valores() As Object) As Object
        Using conexion As New MySqlConnection(strconexion), consulta As New MySqlCommand(comando, conexion)
            conexion.Open()
            For k As Integer = 0 To valores.Length - 1
                consulta.Parameters.AddWithValue("@p" & k, valores(k))
            Next
            Return consulta.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A key that decodes as Activar decodes it but does not match the registration data.</summary>
    Friend Shared Function ClaveAjena() As String
        Dim clave As String = "1otros datos"
        For k As Integer = 1 To 3
            clave = Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(clave))
        Next
        Return clave
    End Function

    Friend Shared Function CorreoNuevo() As String
        Return Guid.NewGuid().ToString("N") & "@prueba.example"
    End Function

    ''' <summary>The first page's content. The PDF library may leave its output stream to the finalizer.</summary>
    Friend Shared Function TextoPdf(archivo As String) As String
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim lector As New iTextSharp.text.pdf.PdfReader(archivo)
        Return Text.Encoding.GetEncoding(1252).GetString(lector.GetPageContent(1))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ventana In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            ventana.Dispose()
        Next
        File.WriteAllText(archivoConfig, configOriginal)
        Global.XmlToTxt.ConfigurationManager.RefreshSection("appSettings")
    End Sub
End Class
