' Edits a grid in which each row holds a date, policy type and number, RFCs and names, UUID,
' account codes and amounts, and keeps the toolbar buttons of the mdiXmlToTxt parent in step with
' it. Load builds the 32 columns and enables the file buttons. A cell click checks the row's
' balance through Importe and enables the arithmetic buttons, and Disposed turns all of these off
' again. The policy-type combo, the document-type combo and the policy-number box write straight
' into the current row, so they act on whichever row was last selected. Every method reaches cells
' by position: amounts sit at even indexes 12 to 26, Referencia at 28 and Tipo Documento at 29,
' and the column rebuild keeps that order.
Imports System.Runtime.InteropServices
Public Class frmXmlToTxt
    ''' <summary>
    ''' Switches off every parent button that Load and a cell click can switch on, so none of them
    ''' stays usable once the grid is gone.
    ''' </summary>
    Private Sub frmXmlToTxt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        mdiXmlToTxt.btnAbrirXml.Enabled = False
        mdiXmlToTxt.btnGenerarTxt.Enabled = False
        mdiXmlToTxt.btnGenerarXls.Enabled = False
        mdiXmlToTxt.btnGuardarBorrador.Enabled = False
        mdiXmlToTxt.btnAbrirBorrador.Enabled = False
        mdiXmlToTxt.btnFormaPagos.Enabled = False
        mdiXmlToTxt.btnAbrirPolizaCoi.Enabled = False
        mdiXmlToTxt.btnAgregarFila.Enabled = False
        mdiXmlToTxt.btnSuma.Enabled = False
        mdiXmlToTxt.btnResta.Enabled = False
        mdiXmlToTxt.btnProducto.Enabled = False
        mdiXmlToTxt.btnDivision.Enabled = False
    End Sub
    ''' <summary>
    ''' Every other method reads cells by the positions this column order gives (Total 12, Importe
    ''' 14 through IEPS Retenido 26, Referencia 28, Tipo Documento 29), so adding, removing or
    ''' reordering a column shifts all of them. The arithmetic buttons stay off here and are enabled
    ''' only by a cell click.
    ''' </summary>
    Private Sub frmXmlToTxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each combo must already hold at least one item, or setting index 0 throws.
        cboPolizaImpresa.SelectedIndex = 0
        cboPolizaAjuste.SelectedIndex = 0

        mdiXmlToTxt.btnAbrirXml.Enabled = True
        mdiXmlToTxt.btnGenerarTxt.Enabled = True
        mdiXmlToTxt.btnGenerarXls.Enabled = True
        mdiXmlToTxt.btnGuardarBorrador.Enabled = True
        mdiXmlToTxt.btnAbrirBorrador.Enabled = True
        mdiXmlToTxt.btnFormaPagos.Enabled = True
        mdiXmlToTxt.btnAbrirPolizaCoi.Enabled = True
        mdiXmlToTxt.btnAgregarFila.Enabled = True
        dgvXml.Columns.Add("Fecha", "Fecha")
        dgvXml.Columns.Add("Tipo Poliza", "Tipo Poliza")
        dgvXml.Columns.Add("Numero Poliza", "Numero Poliza")
        dgvXml.Columns.Add("RFC Emisor", "RFC Emisor")
        dgvXml.Columns.Add("Nombre Emisor", "Nombre Emisor")
        dgvXml.Columns.Add("RFC Receptor", "RFC Receptor")
        dgvXml.Columns.Add("Nombre Receptor", "Nombre Receptor")
        dgvXml.Columns.Add("UUID", "UUID")
        dgvXml.Columns.Add("Serie", "Serie")
        dgvXml.Columns.Add("Folio", "Folio")
        dgvXml.Columns.Add("Concepto", "Concepto")
        dgvXml.Columns.Add("Cuenta Banco", "Cuenta Banco")
        dgvXml.Columns.Add("Total", "Total")
        ' Amount columns are right-aligned so figures line up by their last digit.
        dgvXml.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta Importe", "Cuenta Importe")
        dgvXml.Columns.Add("Importe", "Importe")
        dgvXml.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta IVA", "Cuenta IVA")
        dgvXml.Columns.Add("IVA", "IVA")
        dgvXml.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta ISR", "Cuenta ISR")
        dgvXml.Columns.Add("ISR", "ISR")
        dgvXml.Columns("ISR").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta IEPS", "Cuenta IEPS")
        dgvXml.Columns.Add("IEPS", "IEPS")
        dgvXml.Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta IVA Retenido", "Cuenta IVA Retenido")
        dgvXml.Columns.Add("IVA Retenido", "IVA Retenido")
        dgvXml.Columns("IVA Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta ISR Retenido", "Cuenta ISR Retenido")
        dgvXml.Columns.Add("ISR Retenido", "ISR Retenido")
        dgvXml.Columns("ISR Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Cuenta IEPS Retenido", "Cuenta IEPS Retenido")
        dgvXml.Columns.Add("IEPS Retenido", "IEPS Retenido")
        dgvXml.Columns("IEPS Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvXml.Columns.Add("Tipo Comprobante", "Tipo Comprobante")
        dgvXml.Columns.Add("Referencia", "Referenia")
        dgvXml.Columns.Add("Tipo Documento", "Tipo Documento")
        dgvXml.Columns.Add("Num. de Cta", "Num. de Cta")
        dgvXml.Columns.Add("Metodo Pago", "Metodo Pago")
    End Sub
    Private Sub txtNumPoliza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumPoliza.KeyPress
        ' InStr returns 0 when the key is neither a digit nor backspace (Chr(8)). Replacing the
        ' key with Chr(0) makes the box ignore it, so '7' is accepted and 'a' is dropped.
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub dgvXml_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvXml.RowsRemoved
        ' On a trial licence, opening more files is blocked while three or more rows remain and
        ' allowed again once removal brings the count under three. A registered licence always
        ' allows it, and any other licencia value leaves the button as it was.
        If licencia = "Prueba" Then
            If dgvXml.RowCount >= 3 Then
                mdiXmlToTxt.btnAbrirXml.Enabled = False
            Else
                mdiXmlToTxt.btnAbrirXml.Enabled = True
            End If
        ElseIf licencia = "Registrado" Then
            mdiXmlToTxt.btnAbrirXml.Enabled = True
        End If
        ' The balance colour described the removed row, so it goes back to white until the next
        ' click checks again.
        txtTotal.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Balance check for the clicked row: Importe + IVA + ISR + IEPS − IVA Retenido − ISR Retenido
    ''' − IEPS Retenido must equal Total. For example, 100 + 16 + 0 + 0 − 0 − 0 − 0 = 116 against a
    ''' Total of 116 gives green. An empty cell (Nothing, or emptied by an edit) counts as 0, and
    ''' non-numeric text makes CDec throw. A click on an empty grid does nothing.
    ''' </summary>
    Private Sub dgvXml_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvXml.CellClick
        If dgvXml.RowCount = 0 Then Exit Sub
        If Importe(14) + Importe(16) + Importe(18) + Importe(20) - Importe(22) - Importe(24) - Importe(26) = Importe(12) Then
            txtTotal.BackColor = Color.LimeGreen
        Else
            txtTotal.BackColor = Color.Red
        End If
        ' Copying the policy number into the box fires txtNumPoliza_TextChanged whenever the text
        ' differs, which writes the same text back into column 2; an empty cell comes back as an
        ' empty string.
        txtNumPoliza.Text = dgvXml.CurrentRow.Cells(2).Value
        ' The arithmetic buttons only become usable once a row has been clicked; Disposed turns
        ' them off again.
        mdiXmlToTxt.btnSuma.Enabled = True
        mdiXmlToTxt.btnResta.Enabled = True
        mdiXmlToTxt.btnProducto.Enabled = True
        mdiXmlToTxt.btnDivision.Enabled = True
    End Sub

    ''' <summary>
    ''' The current row's amount in the given column. An edit that empties a cell leaves "" or
    ''' DBNull in it, which counts as 0 like Nothing.
    ''' </summary>
    Private Function Importe(columna As Integer) As Decimal
        ' Convert.ToString turns Nothing and DBNull into an empty string, so this one comparison
        ' covers all three empty cases before CDec is tried.
        If Convert.ToString(dgvXml.CurrentRow.Cells(columna).Value) = "" Then Return 0
        Return CDec(dgvXml.CurrentRow.Cells(columna).Value)
    End Function

    Private Sub dgvXml_LostFocus(sender As Object, e As EventArgs) Handles dgvXml.LostFocus
        ' Resets the balance colour once the grid loses focus, so it is not taken as the state of
        ' some other row.
        txtTotal.BackColor = Color.White
    End Sub
    Private Sub cboTipoPoliza_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoPoliza.SelectedIndexChanged
        ' The choice is stored 1-based in the Tipo Poliza column of the current row (index 0
        ' becomes 1, index 1 becomes 2). This happens before the snapshot below, so the restored
        ' rows keep the new value.
        Dim Index As Integer = cboTipoPoliza.SelectedIndex
        If dgvXml.RowCount <> 0 Then
            dgvXml.CurrentRow.Cells(1).Value = Index + 1
        End If
        ' Clearing the columns also drops the rows, so their values are kept and added back below.
        Dim filas As New List(Of Object())
        For Each fila As DataGridViewRow In dgvXml.Rows
            ' Each row becomes an object array in column order, and Rows.Add later takes it back
            ' by position. This works because both layouts keep the same 32 columns in the same
            ' order.
            filas.Add(fila.Cells.Cast(Of DataGridViewCell)().Select(Function(celda) celda.Value).ToArray())
        Next
        ' The two layouts differ only in the Cargo/Abono labels on the account headers and in the
        ' narrower UUID and Folio columns. Index 0 puts the bank on the Cargo side and the other
        ' accounts on Abono; index 1 does the reverse.
        If cboTipoPoliza.SelectedIndex = 0 Then
            dgvXml.Columns.Clear()
            dgvXml.Columns.Add("Fecha", "Fecha")
            dgvXml.Columns.Add("Tipo Poliza", "Tipo Poliza")
            dgvXml.Columns.Add("Numero Poliza", "Numero Poliza")
            dgvXml.Columns.Add("RFC Emisor", "RFC Emisor")
            dgvXml.Columns.Add("Nombre Emisor", "Nombre Emisor")
            dgvXml.Columns.Add("RFC Receptor", "RFC Receptor")
            dgvXml.Columns.Add("Nombre Receptor", "Nombre Receptor")
            dgvXml.Columns.Add("UUID", "UUID")
            dgvXml.Columns("UUID").Width = 50
            dgvXml.Columns.Add("Serie", "Serie")
            dgvXml.Columns.Add("Folio", "Folio")
            dgvXml.Columns("Folio").Width = 50
            dgvXml.Columns.Add("Concepto", "Concepto")
            dgvXml.Columns.Add("Cuenta Banco (Cargo)", "Cuenta Banco (Cargo)")
            dgvXml.Columns.Add("Total", "Total")
            dgvXml.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta Importe (Abono)", "Cuenta Importe (Abono)")
            dgvXml.Columns.Add("Importe", "Importe")
            dgvXml.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IVA (Abono)", "Cuenta IVA (Abono)")
            dgvXml.Columns.Add("IVA", "IVA")
            dgvXml.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta ISR (Abono)", "Cuenta ISR (Abono)")
            dgvXml.Columns.Add("ISR", "ISR")
            dgvXml.Columns("ISR").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IEPS (Abono)", "Cuenta IEPS (Abono)")
            dgvXml.Columns.Add("IEPS", "IEPS")
            dgvXml.Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IVA Retenido (Cargo)", "Cuenta IVA Retenido (Cargo)")
            dgvXml.Columns.Add("IVA Retenido", "IVA Retenido")
            dgvXml.Columns("IVA Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta ISR Retenido (Cargo)", "Cuenta ISR Retenido (Cargo)")
            dgvXml.Columns.Add("ISR Retenido", "ISR Retenido")
            dgvXml.Columns("ISR Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IEPS Retenido (Cargo)", "Cuenta IEPS Retenido (Cargo)")
            dgvXml.Columns.Add("IEPS Retenido", "IEPS Retenido")
            dgvXml.Columns("IEPS Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Tipo Comprobante", "Tipo Comprobante")
            dgvXml.Columns.Add("Referencia", "Referenia")
            dgvXml.Columns.Add("Tipo Documento", "Tipo Documento")
            dgvXml.Columns.Add("Num. de Cta", "Num. de Cta")
            dgvXml.Columns.Add("Metodo Pago", "Metodo Pago")
        ElseIf cboTipoPoliza.SelectedIndex = 1 Then
            dgvXml.Columns.Clear()
            dgvXml.Columns.Add("Fecha", "Fecha")
            dgvXml.Columns.Add("Tipo Poliza", "Tipo Poliza")
            dgvXml.Columns.Add("Numero Poliza", "Numero Poliza")
            dgvXml.Columns.Add("RFC Emisor", "RFC Emisor")
            dgvXml.Columns.Add("Nombre Emisor", "Nombre Emisor")
            dgvXml.Columns.Add("RFC Receptor", "RFC Receptor")
            dgvXml.Columns.Add("Nombre Receptor", "Nombre Receptor")
            dgvXml.Columns.Add("UUID", "UUID")
            dgvXml.Columns("UUID").Width = 50
            dgvXml.Columns.Add("Serie", "Serie")
            dgvXml.Columns.Add("Folio", "Folio")
            dgvXml.Columns("Folio").Width = 50
            dgvXml.Columns.Add("Concepto", "Concepto")
            dgvXml.Columns.Add("Cuenta Banco (Abono)", "Cuenta Banco (Abono)")
            dgvXml.Columns.Add("Total", "Total")
            dgvXml.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta Importe (Cargo)", "Cuenta Importe (Cargo)")
            dgvXml.Columns.Add("Importe", "Importe")
            dgvXml.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IVA (Cargo)", "Cuenta IVA (Cargo)")
            dgvXml.Columns.Add("IVA", "IVA")
            dgvXml.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta ISR (Cargo)", "Cuenta ISR (Cargo)")
            dgvXml.Columns.Add("ISR", "ISR")
            dgvXml.Columns("ISR").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IEPS (Cargo)", "Cuenta IEPS (Cargo)")
            dgvXml.Columns.Add("IEPS", "IEPS")
            dgvXml.Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IVA Retenido (Abono)", "Cuenta IVA Retenido (Abono)")
            dgvXml.Columns.Add("IVA Retenido", "IVA Retenido")
            dgvXml.Columns("IVA Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta ISR Retenido (Abono)", "Cuenta ISR Retenido (Abono)")
            dgvXml.Columns.Add("ISR Retenido", "ISR Retenido")
            dgvXml.Columns("ISR Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Cuenta IEPS Retenido (Abono)", "Cuenta IEPS Retenido (Abono)")
            dgvXml.Columns.Add("IEPS Retenido", "IEPS Retenido")
            dgvXml.Columns("IEPS Retenido").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvXml.Columns.Add("Tipo Comprobante", "Tipo Comprobante")
            dgvXml.Columns.Add("Referencia", "Referenia")
            dgvXml.Columns.Add("Tipo Documento", "Tipo Documento")
            dgvXml.Columns.Add("Num. de Cta", "Num. de Cta")
            dgvXml.Columns.Add("Metodo Pago", "Metodo Pago")
        End If
        ' RowCount is 0 only after Columns.Clear has run. For any other index the columns were not
        ' rebuilt and the rows are still there, so they are not added again.
        If dgvXml.RowCount = 0 Then filas.ForEach(Sub(valores) dgvXml.Rows.Add(valores))
    End Sub
    Private Sub txtNumPoliza_TextChanged(sender As Object, e As EventArgs) Handles txtNumPoliza.TextChanged
        ' Guarded because CurrentRow is Nothing on an empty grid; the same guard appears before
        ' every write to the current row.
        If dgvXml.RowCount <> 0 Then
            dgvXml.CurrentRow.Cells(2).Value = txtNumPoliza.Text
        End If
    End Sub
    Private Sub dgvXml_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvXml.KeyDown
        ' Delete empties every selected cell, and Importe then reads those amounts as 0.
        If e.KeyCode = Keys.Delete Then
            For Each Cell As DataGridViewCell In dgvXml.SelectedCells
                Cell.Value = Nothing
            Next
        End If
        'Pegar  
        If e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control Then
            ' Each selected cell is handled in turn and the clipboard is read again for each one;
            ' for a block the loop ends after the first pass.
            For Each celdaSeleccionada As DataGridViewCell In dgvXml.SelectedCells
                ' Splitting on both CR and LF turns each CRLF pair into an extra empty entry,
                ' which RemoveEmptyEntries drops along with blank lines, so "a" CRLF "b" CRLF
                ' gives two rows.
                Dim rowSplitter As Char() = New Char(0 To 1) {Microsoft.VisualBasic.ChrW(13), Microsoft.VisualBasic.ChrW(10)}
                Dim columnSplitter As Char() = New Char(0) {Microsoft.VisualBasic.ChrW(9)}
                'get the text from clipboard
                Dim dataInClipboard As IDataObject = Clipboard.GetDataObject()
                ' Nothing when the clipboard holds no text (an image or files); then nothing is pasted.
                Dim stringInClipboard As String = CStr(dataInClipboard.GetData(DataFormats.Text))
                If stringInClipboard Is Nothing Then Exit Sub
                'split it into lines
                Dim rowsInClipboard As String() = stringInClipboard.Split(rowSplitter, StringSplitOptions.RemoveEmptyEntries)
                'get the row and column of selected cell in grid
                Dim r As Integer = celdaSeleccionada.RowIndex
                Dim c As Integer = celdaSeleccionada.ColumnIndex
                ' A single value goes into every selected cell; a block of values is pasted once, at
                ' the top-left selected cell.
                Dim bloque As Boolean = rowsInClipboard.Length > 1 OrElse stringInClipboard.Contains(vbTab)
                If bloque Then
                    ' The smallest row and the smallest column are taken separately, so for a
                    ' ragged selection the starting cell may be one that is not itself selected.
                    r = dgvXml.SelectedCells.Cast(Of DataGridViewCell)().Min(Function(celda) celda.RowIndex)
                    c = dgvXml.SelectedCells.Cast(Of DataGridViewCell)().Min(Function(celda) celda.ColumnIndex)
                End If
                'add rows into grid to fit clipboard lines
                If (dgvXml.Rows.Count < (r + rowsInClipboard.Length)) Then
                    ' Adds just enough rows to hold the last pasted line. With r = 3, four lines
                    ' and 5 existing rows, 3 + 4 − 5 = 2 rows are added, which makes row index 6
                    ' the last.
                    dgvXml.Rows.Add(r + rowsInClipboard.Length - dgvXml.Rows.Count)
                End If
                'loop through the lines, split them into cells and place the values in the corresponding cell.
                Dim iRow As Integer = 0
                While iRow < rowsInClipboard.Length
                    'split row into cell values
                    Dim valuesInRow As String() = rowsInClipboard(iRow).Split(columnSplitter)
                    'cycle through cell values
                    Dim iCol As Integer = 0
                    While iCol < valuesInRow.Length
                        'assign cell value, only if it within columns of the grid
                        If (dgvXml.ColumnCount - 1 >= c + iCol) Then
                            dgvXml.Rows(r + iRow).Cells(c + iCol).Value = valuesInRow(iCol)
                        End If
                        iCol += 1
                    End While
                    iRow += 1
                End While
                ' A single value does not end the loop, so every selected cell receives the same
                ' text.
                If bloque Then Exit For
            Next
        End If
    End Sub
    Private Sub dgvXml_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvXml.KeyPress
        If e.KeyChar = vbCr Then
            ' Enter is replaced by a Tab keystroke so it moves to the next cell across, and
            ' Handled = True marks the original character as consumed.
            Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub
    Private Sub cboTipoDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoDoc.SelectedIndexChanged
        Dim Documento As String = cboTipoDoc.Text
        If dgvXml.RowCount <> 0 Then
            If Documento = "Emisor" Then
                ' "Emisor" copies column 5 (RFC Receptor) into Referencia (28), and "Receptor"
                ' copies column 3 (RFC Emisor) there. Column 29 records the choice, and any other
                ' text leaves the row untouched.
                dgvXml.CurrentRow.Cells(28).Value = dgvXml.CurrentRow.Cells(5).Value
                dgvXml.CurrentRow.Cells(29).Value = "Emisor"
            ElseIf Documento = "Receptor" Then
                dgvXml.CurrentRow.Cells(28).Value = dgvXml.CurrentRow.Cells(3).Value
                dgvXml.CurrentRow.Cells(29).Value = "Receptor"
            End If
        End If
    End Sub
    Private Sub dgvXml_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles dgvXml.RowPostPaint
        Try
            Dim num As String = (e.RowIndex + 1).ToString()
            ' Pads the row number with leading zeros to the digit count of RowCount so the numbers
            ' line up: with 120 rows, row index 4 is drawn as 005.
            While num.Length < dgvXml.RowCount.ToString().Length
                num = "0" & num
            End While
            Dim sz As SizeF = e.Graphics.MeasureString(num, Me.Font)
            ' The header only ever widens, to the text width plus 20 px, so it fits the widest
            ' number drawn so far.
            If dgvXml.RowHeadersWidth < CInt((sz.Width + 20)) Then
                dgvXml.RowHeadersWidth = CInt((sz.Width + 20))
            End If
            Dim b As Brush = SystemBrushes.ControlText
            ' The number is drawn 15 px in from the row's left edge and centred vertically within
            ' the row.
            e.Graphics.DrawString(num, Me.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + ((e.RowBounds.Height - sz.Height) / 2))
        Catch ex As Exception
            ' Any drawing error is shown in a message box instead of escaping the paint event.
            MessageBox.Show(ex.Message, "vb.net", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub dgvXml_Leave(sender As Object, e As EventArgs) Handles dgvXml.Leave

    End Sub

End Class
