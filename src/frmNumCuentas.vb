' Shows eight account settings from appSettings in text boxes and keeps the parent window's save
' button enabled only while this form is open; CambiarClave writes one setting to the executable's
' config file and refreshes the cached section.
Imports System.Configuration
Public Class frmNumCuentas

    Private Sub frmNumCuentas_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        mdiXmlToTxt.btnGuardarCuentas.Enabled = False
    End Sub

    Private Sub frmNumCuentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mdiXmlToTxt.btnGuardarCuentas.Enabled = True
        cargarCuentas()
    End Sub

    Public Sub CambiarClave(ByVal setName As String, ByVal usuario As String)

        Dim configFile As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        ' Item returns Nothing for an unknown key, so the setting must already exist or this line
        ' throws.
        configFile.AppSettings.Settings.Item(setName).Value = usuario
        configFile.Save(ConfigurationSaveMode.Modified)

        ' Without the refresh, AppSettings keeps returning the cached value, so cargarCuentas
        ' would show the old account.
        ConfigurationManager.RefreshSection("appSettings")

    End Sub

    Public Sub cargarCuentas()

        ' A missing key yields Nothing, and ToString then throws, so all eight keys must exist.
        txtCuentaImporte.Text = ConfigurationManager.AppSettings("cuentaImporte").ToString()
        txtCuentaBanco.Text = ConfigurationManager.AppSettings("cuentaBanco").ToString()
        txtCuentaIva.Text = ConfigurationManager.AppSettings("cuentaIva").ToString()
        txtCuentaIsr.Text = ConfigurationManager.AppSettings("cuentaIsr").ToString()
        txtCuentaIeps.Text = ConfigurationManager.AppSettings("cuentaIeps").ToString()
        txtIvaRetenciones.Text = ConfigurationManager.AppSettings("cuentaIvaRetencion").ToString()
        txtIsrRetenciones.Text = ConfigurationManager.AppSettings("cuentaIsrRetencion").ToString()
        txtIepsRetenciones.Text = ConfigurationManager.AppSettings("cuentaIepsRetencion").ToString()
    End Sub

End Class
