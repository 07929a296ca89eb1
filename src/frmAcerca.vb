' Fills the about box with the deployed version, a license label and the files count. The license
' label comes from the licencia app setting, and the update button refreshes the files count.
Imports System.Configuration
Imports System.Text
Imports System.Deployment.Application
Public Class frmAcerca

    Private Sub frmAcerca_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strVersion As String
        Dim versionTmp As String
        Dim version64 As String
        Dim vecesTmp As String

        If ApplicationDeployment.IsNetworkDeployed = True Then
            With ApplicationDeployment.CurrentDeployment.CurrentVersion
                strVersion = "Versión: " & .Major & "." & .Minor & "." & .Build & "." & .Revision
                lbVersion.Text = strVersion
            End With
        End If

        ' The licencia setting goes through three Base64-to-ASCII decodes in a row. A missing
        ' setting makes ToString throw.
        versionTmp = New System.Text.ASCIIEncoding().GetString(System.Convert.FromBase64String(ConfigurationManager.AppSettings("licencia").ToString))

        version64 = New System.Text.ASCIIEncoding().GetString(System.Convert.FromBase64String(versionTmp))

        vecesTmp = New System.Text.ASCIIEncoding().GetString(System.Convert.FromBase64String(version64))

        ' Every occurrence of the current Windows account name is removed, so only the remaining
        ' text is compared. Anything other than Prueba or Registrado leaves just "Licencia:".
        vecesTmp = Replace(vecesTmp, Security.Principal.WindowsIdentity.GetCurrent.Name, "")
        If vecesTmp = "Prueba" Then
            lbLicencia.Text = "Licencia: Prueba"
        ElseIf vecesTmp = "Registrado" Then
            lbLicencia.Text = "Licencia: Registrado"
        Else
            lbLicencia.Text = "Licencia:"
        End If

        ' cargarFiles is called before files is read, so the label shows what that call leaves.
        cargarFiles()
        lbFiles.Text = "Files: " & files

    End Sub

    Private Sub btnActualizar_Click(sender As Object, e As EventArgs) Handles btnActualizar.Click
        cargarFiles()
        lbFiles.Text = "Files: " & files
    End Sub
End Class
