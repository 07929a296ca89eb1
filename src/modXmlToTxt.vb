' Declares data shared across the program: the Empresa record, an integer cuenta, and licencia,
' which frmXmlToTxt compares with "Prueba" and "Registrado".
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Module modXmlToTxt

    Public Structure Empresa
        Dim Id_empresa As Integer
        Dim Nombre_Corto As String
        Dim Nombre_Empresa As String
        Dim RFC_Empresa As String
        Dim Tabla As String
        Dim Licencia As String
    End Structure
    Public cuenta As Integer
    Public licencia As String


End Module
