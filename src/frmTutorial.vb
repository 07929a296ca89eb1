''' <summary>
''' Fills txtPasos with eight numbered usage steps when the form loads, each separated from the next
''' by a blank line (two vbCrLf pairs). The steps cover saving account numbers, loading stamped XML,
''' checking row balances, generating a space-delimited TXT or a comma-delimited CSV, saving and
''' reopening drafts, and converting XML to PDF. The form keeps no state of its own.
''' </summary>
Public Class frmTutorial
    Private Sub frmTutorial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtPasos.Text = "1. Configura tus cuentas: Herramientas > Num Cuentas, escribe los numeros de cuenta y da clic en Guardar Cuentas." & vbCrLf & vbCrLf &
            "2. Abre la ventana XML To TXT desde Inicio." & vbCrLf & vbCrLf &
            "3. Selecciona el tipo de poliza, el tipo de documento (Emisor o Receptor) y escribe el numero de poliza." & vbCrLf & vbCrLf &
            "4. Da clic en ABRIR XML y elige tus archivos XML timbrados (o ABRIR POLIZA COI para un reporte de COI)." & vbCrLf & vbCrLf &
            "5. Da clic en un renglon para revisar su balance: verde si cuadra, rojo si no." & vbCrLf & vbCrLf &
            "6. Da clic en GENERAR TXT y guarda el archivo como TXT (delimitado por espacios) o CSV (delimitado por comas)." & vbCrLf & vbCrLf &
            "7. Con GUARDAR BORRADOR guardas tu avance y con ABRIR BORRADOR lo recuperas." & vbCrLf & vbCrLf &
            "8. XML To PDF: en CONFIGURACION elige el color de la plantilla y tu logo; despues da clic en XML 3.2 - 3.3 a PDFs y elige los XML a convertir."
    End Sub
End Class
