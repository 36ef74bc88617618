' Part of the form that lists product references in `gridref`. Double-clicking a row hides the
' grid, loads that product's photo from a web address built from column 0, and fills `lbprod` and
' `lbdesc` from fixed column positions of the current row. It then shows `groupimg` in the grid's
' place. Cell formatting puts a double-click hint on the first seven columns, and `Dispose`
' releases the designer components before the base form.
Partial Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

    Private Sub gridref_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridref.CellDoubleClick
        ' On any error the number and description are shown and execution resumes at the following
        ' statement, so one bad cell skips only its own line and the rest of the handler still
        ' runs.
        On Error GoTo traperro
        gridref.Visible = False
        ' The image file name is the column 0 value followed by ".jpg".
        PictureBox1.ImageLocation = "http://catalogo.example/produtos/" + gridref.CurrentRow.Cells(0).Value.ToString() + ".jpg"
        Dim medida1 As String
        medida1 = ""
        ' Columns 15 and 16 choose one of four measure layouts; a positive 15 is appended after
        ' column 13 and a positive 16 after column 14. Example: 12=10, 13=20, 14=30, 15=5, 16=0
        ' gives "Medidas: 10.00 x 20.00/5.00 x 30.00".
        If gridref.CurrentRow.Cells(15).Value > 0 And gridref.CurrentRow.Cells(16).Value <= 0 Then
            medida1 = "Medidas: " + FormatNumber(gridref.CurrentRow.Cells(12).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(13).Value, 2) + "/" + FormatNumber(gridref.CurrentRow.Cells(15).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(14).Value, 2) + vbLf + vbCr + vbCr
        End If
        If gridref.CurrentRow.Cells(15).Value <= 0 And gridref.CurrentRow.Cells(16).Value > 0 Then
            medida1 = "Medidas: " + FormatNumber(gridref.CurrentRow.Cells(12).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(13).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(14).Value, 2) + "/" + FormatNumber(gridref.CurrentRow.Cells(16).Value, 2) + vbLf + vbCr + vbCr
        End If
        If gridref.CurrentRow.Cells(15).Value > 0 And gridref.CurrentRow.Cells(16).Value > 0 Then
            medida1 = "Medidas: " + FormatNumber(gridref.CurrentRow.Cells(12).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(13).Value, 2) + "/" + FormatNumber(gridref.CurrentRow.Cells(15).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(14).Value, 2) + "/" + FormatNumber(gridref.CurrentRow.Cells(16).Value, 2) + vbLf + vbCr + vbCr
        End If
        ' When neither extra value is positive, only the three base dimensions appear. If every
        ' comparison fails, `medida1` stays empty.
        If gridref.CurrentRow.Cells(15).Value <= 0 And gridref.CurrentRow.Cells(16).Value <= 0 Then
            medida1 = "Medidas: " + FormatNumber(gridref.CurrentRow.Cells(12).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(13).Value, 2) + " x " + FormatNumber(gridref.CurrentRow.Cells(14).Value, 2) + vbLf + vbCr + vbCr
        End If
        lbprod.Text = "Nº DRANOTRA: " + gridref.CurrentRow.Cells(0).Value.ToString() + " - " + gridref.CurrentRow.Cells(1).Value.ToString()
        ' Column 19 is cut to its first ten characters by `Mid`.
        lbdesc.Text = "Linha: " + gridref.CurrentRow.Cells(2).Value.ToString() + vbLf + vbCr + vbCr + "Referências: " + gridref.CurrentRow.Cells(4).Value.ToString() + "   " + gridref.CurrentRow.Cells(5).Value.ToString() + vbLf + vbCr + vbCr + _
            "Montadora: " + gridref.CurrentRow.Cells(8).Value.ToString() + "  Nº Original: " + gridref.CurrentRow.Cells(9).Value.ToString() + vbLf + vbCr + _
            "Aplicação: " + gridref.CurrentRow.Cells(10).Value.ToString() + vbLf + vbCr + vbCr + medida1 + _
            "Estrias: " + gridref.CurrentRow.Cells(17).Value.ToString() + vbLf + vbCr + vbCr + _
            "Material: " + gridref.CurrentRow.Cells(18).Value.ToString() + vbLf + vbCr + vbCr + _
            "Lançamento: " + Mid(gridref.CurrentRow.Cells(19).Value.ToString(), 1, 10) + vbLf + vbCr

        groupimg.Visible = True
        ' Exit Sub keeps the normal path from falling into the error block.
        Exit Sub
traperro:
        MsgBox(Err.Number & " - " & Err.Description)
        Resume Next
    End Sub

    Private Sub gridref_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles gridref.CellFormatting
        ' Only columns 0 through 6 get the tooltip that tells the user to double-click.
        If e.ColumnIndex >= 0 And e.ColumnIndex <= 6 Then
            With gridref.Rows(e.RowIndex).Cells(e.ColumnIndex)
                .ToolTipText = "Duplo Click para mostrar Foto e informações."
            End With
        End If
    End Sub

End Class
