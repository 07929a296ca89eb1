Imports System.Configuration
Imports System.IO

Public Class frmConfiguracion
    Private Sub btnExaminar_Click(sender As Object, e As EventArgs) Handles btnExaminar.Click
        ' The dialog opens in the Logos folder under strRuta, the same folder that the chosen file
        ' is later compared against and copied into.
        OpenFileDialog1.InitialDirectory = strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos"

        OpenFileDialog1.FileName = "Logo"

        Dim r As DialogResult

        r = OpenFileDialog1.ShowDialog()

        If r = Windows.Forms.DialogResult.OK Then

            Dim archivo As String

            archivo = OpenFileDialog1.FileName

            ' A file already in the Logos folder is used where it is; this is a plain string
            ' comparison, so the same folder written differently counts as outside it.
            If Path.GetDirectoryName(OpenFileDialog1.FileName) = strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos" Then
                txtLogo.Text = archivo
            Else
                ' Any other file is copied into Logos, overwriting a file of the same name, and
                ' the text box gets the copy's path.
                File.Copy(archivo, strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos\" & Path.GetFileName(OpenFileDialog1.FileName), True)
                txtLogo.Text = strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos\" & Path.GetFileName(OpenFileDialog1.FileName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes usuario to the existing appSettings key setName; a missing key gives Nothing and the
    ''' assignment throws.
    ''' </summary>
    Sub CambiarClave(setName As String, usuario As String)
        ' Open App.Config of executable
        Dim config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

        ' Update an Application Setting.
        config.AppSettings.Settings(setName).Value = usuario


        ' Save the configuration file.
        config.Save(ConfigurationSaveMode.Modified)

        ' Force a reload of a changed section.
        ConfigurationManager.RefreshSection("appSettings")

    End Sub

    Private Sub frmConfiguracion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarConfiguracion()
    End Sub

    Sub cargarConfiguracion()
        ' Both keys must exist, or ToString on Nothing throws.
        cboPlantilla.Text = ConfigurationManager.AppSettings("plantilla").ToString
        txtLogo.Text = ConfigurationManager.AppSettings("rutalogo").ToString
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Each call opens, saves and refreshes the configuration separately.
        CambiarClave("plantilla", cboPlantilla.Text)
        CambiarClave("rutalogo", txtLogo.Text)


        MsgBox("Tu Configuracion fue Guardada", MsgBoxStyle.Information, "Configuracion")
    End Sub
End Class
