Imports System.Collections.Specialized
Imports System.Reflection

''' <summary>
''' Stand-in for the members of System.Configuration.ConfigurationManager that the save routines
''' call. Under Mono, RefreshSection keeps the settings read before a save in force, so a saved
''' value would be read back only after a restart; here RefreshSection also drops Mono's cached
''' configuration. Everything else is handed to the framework's class.
''' </summary>
Public NotInheritable Class ConfigurationManager
    Public Shared ReadOnly Property AppSettings As NameValueCollection
        Get
            Return System.Configuration.ConfigurationManager.AppSettings
        End Get
    End Property

    Public Shared Function OpenExeConfiguration(ByVal userLevel As System.Configuration.ConfigurationUserLevel) As System.Configuration.Configuration
        Return System.Configuration.ConfigurationManager.OpenExeConfiguration(userLevel)
    End Function

    Public Shared Sub RefreshSection(ByVal sectionName As String)
        System.Configuration.ConfigurationManager.RefreshSection(sectionName)
        Dim campo As FieldInfo = GetType(System.Configuration.ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static)
        If campo Is Nothing Then Return
        Dim sistema As Object = campo.GetValue(Nothing)
        Dim cache As FieldInfo = sistema.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance)
        If cache IsNot Nothing Then cache.SetValue(sistema, Nothing)
    End Sub
End Class
