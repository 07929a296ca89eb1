Imports System.Reflection

''' <summary>
''' Answers the modal windows that the code under test opens, from a WinForms timer on the test's
''' thread: a message box takes the next queued DialogResult (OK when none is queued), a file
''' dialog or an input box the next String, any other window the next Action(Of Form), after which
''' it is closed. The text of every message box is kept in Mensajes.
''' </summary>
Friend Class Dialogos
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly respuestas As New Queue(Of Object)
    Private WithEvents reloj As New Timer With {.Interval = 50}
    Private vista As Form
    Private vistaDesde As Date

    Public Sub New(ParamArray respuestas() As Object)
        For Each respuesta In respuestas
            Me.respuestas.Enqueue(respuesta)
        Next
        reloj.Start()
    End Sub

    Private Shared Function Campo(objeto As Object, nombre As String) As Object
        Dim tipo As Type = objeto.GetType()
        While tipo.GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            tipo = tipo.BaseType
        End While
        Return tipo.GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objeto)
    End Function

    Private Function Siguiente(Of T)(predeterminado As T) As T
        If respuestas.Count > 0 AndAlso TypeOf respuestas.Peek() Is T Then Return respuestas.Dequeue()
        Return predeterminado
    End Function

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        Dim ventana As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If ventana Is Nothing Then Return
        Dim texto As TextBox = ventana.Controls.OfType(Of TextBox)().FirstOrDefault()
        If ventana.GetType().Name = "MessageBoxForm" Then
            Mensajes.Add(CStr(Campo(ventana, "msgbox_text")))
            ventana.DialogResult = Siguiente(DialogResult.OK)
        ElseIf ventana.GetType().Name = "DialogForm" Then
            ' The dialog's thumbnail thread must be done before Open is clicked; Mono deadlocks otherwise.
            If ventana IsNot vista Then vista = ventana : vistaDesde = Now
            If Now < vistaDesde.AddSeconds(1) Then Return
            Dim dialogo As Object = Campo(ventana, "owner")
            Dim nombre As String = Siguiente(Of String)(Nothing)
            CType(Campo(dialogo, "fileNameComboBox"), ComboBox).Text = nombre
            Dim abrir As Button = Campo(dialogo, If(nombre Is Nothing, "cancelButton", "openSaveButton"))
            abrir.BeginInvoke(New MethodInvoker(AddressOf abrir.PerformClick))
        ElseIf texto IsNot Nothing AndAlso ventana.GetType() Is GetType(Form) Then
            texto.Text = Siguiente("")
            ventana.DialogResult = DialogResult.OK
        Else
            Dim accion As Action(Of Form) = Siguiente(Of Action(Of Form))(Nothing)
            If accion IsNot Nothing Then accion(ventana)
            ventana.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
