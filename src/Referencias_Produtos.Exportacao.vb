' Exports the rows of gridref to a new Excel workbook through late-bound COM, then saves it as
' .xls or discards it; the workbook gets a filter summary header, formatted columns and a progress
' bar. The other handlers manage the registration panel, reload data and toggle the image view.
' The registration handler writes the typed name to key.txt, passes the details to
' enviaMensagemEmail and reloads data through CarregaDados. var_especial, shared with the rest of
' the class, decides whether the serial panel can open and whether columns G and H keep their
' values in the export.
Imports System.IO
Partial Public Class Referencias_Produtos
    Inherits System.Windows.Forms.Form


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        On Error GoTo err_

        Dim faixa As Object
        Dim linha As Object

        ' The filter inputs and the export button stay locked until the export ends or fails, so a
        ' second export cannot start during the DoEvents calls below.
        GroupBox1.Enabled = False
        txtarca.Enabled = False
        txtref.Enabled = False
        txtmont.Enabled = False
        txtlanc.Enabled = False
        txtaplica.Enabled = False
        Button9.Enabled = False

        ' DoEvents lets the form repaint before the long COM work begins.
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()
        ProgressBar1.Minimum = 0
        ' Each grid cell written adds one to the bar, capped at 24 columns per row, and the header
        ' adds up to 24 more on a start of 1; with 10 rows and 24 or more columns this gives 1 +
        ' 24 + 240 = 265, which equals the maximum.
        ProgressBar1.Maximum = ((gridref.RowCount) * 24) + 25
        ProgressBar1.Value = 1

        Dim xls As Object = CreateObject("Excel.Application")
        Dim wb As Object = xls.Workbooks.Add
        Dim sheet As Object = wb.Worksheets(1)
        xls.visible = False
        GroupCarreg.Visible = True
        sheet.cells.clear
        sheet.cells(1, 1).font.bold = True 'Cabecalho
        sheet.cells(1, 1) = "DRANOTRA RETENTORES - REFERENCIAS COMERCIAIS" 'Cabecalho
        sheet.cells(2, 1).font.bold = True 'Cabecalho


        ' Each filter in use is prepended with a trailing "  /  ", so the last one checked
        ' (Medidas) comes first and the string always ends in that 5-character separator.
        Dim var_cab As String
        If Trim(txtarca.Text) <> "" Then
            var_cab = "Nº Dranotra: " & txtarca.Text & "  /  " & var_cab
        End If
        If Trim(txtref.Text) <> "" Then
            var_cab = "Nº Referencia: " & txtref.Text & "  /  " & var_cab
        End If
        If Trim(txtmont.Text) <> "" Then
            var_cab = "Montadora: " & txtmont.Text & "  /  " & var_cab
        End If
        If Trim(txtaplica.Text) <> "" Then
            var_cab = "Aplicação: " & txtaplica.Text & "  /  " & var_cab
        End If
        If Trim(txtint.Text & txtalt.Text & txtalt2.Text & txtext.Text & txtext2.Text) <> "" Then
            var_cab = "Medidas: " & txtint.Text & " x " & txtext.Text & "/" & txtext2.Text & " x " & txtalt.Text & "/" & txtalt2.Text & "  /  " & var_cab
        End If

        ' The text is cut by 5 characters to drop the trailing separator, then uppercased, and
        ' empty measure slots are removed; with only txtint "10" and txtext "20", "MEDIDAS: 10 X
        ' 20/ X /" becomes "MEDIDAS: 10 X 20". With no filters, var_cab stays Nothing, which
        ' compares equal to "", so the header reads just "FILTRO: ".
        If var_cab <> "" Then
            var_cab = Replace(Replace((UCase(Mid(var_cab, 1, Len(var_cab) - 5))), "/ X /  /", ""), "/ X /", "")
        End If
        sheet.cells(2, 1) = "FILTRO: " & var_cab 'Cabecalho
        sheet.Range("A1:F1").Merge 'Cabecalho
        sheet.Range("A2:F2").Merge 'Cabecalho
        sheet.Range("A1:M1").Font.Size = 12
        sheet.Range("A2:M2").Font.Size = 12


        'cria cabeçalho
        Dim coluna As Object = 0

        For coluna = 0 To gridref.ColumnCount - 1
            ' Only the first 24 grid columns (A to X) are exported, matching the formatted and
            ' bordered range.
            If coluna < 24 Then
                sheet.Cells(4, coluna + 1) = gridref.Columns.Item(coluna).Name
                sheet.cells(4, coluna + 1).font.bold = True
                sheet.cells(4, coluna + 1).Interior.ColorIndex = 15
                ProgressBar1.Value = ProgressBar1.Value + 1
                System.Windows.Forms.Application.DoEvents()

            End If
        Next
        sheet.Range("A:X").Columns.AutoFit

        ' Formats are set before any data is written, so values placed in E:L are stored as text
        ' rather than converted to numbers.
        faixa = sheet.Range("E5", "L" & gridref.RowCount + 5)
        faixa.NumberFormat = "@"
        faixa = sheet.Range("M5", "Q" & gridref.RowCount + 5)
        faixa.NumberFormat = "#,##0.00"
        'data
        faixa = sheet.Range("T5", "T" & gridref.RowCount + 5)
        faixa.NumberFormat = "dd/mm/yyyy"
        faixa = sheet.Range("V5", "V" & gridref.RowCount + 5)
        faixa.NumberFormat = "#,##0"
        faixa = sheet.Range("W5", "W" & gridref.RowCount + 5)
        faixa.NumberFormat = "#,##0"
        faixa = sheet.Range("X5", "X" & gridref.RowCount + 5)
        faixa.NumberFormat = "#,##0.0000"

        'cria corpo
        coluna = 0

        ' Data starts at sheet row 5, below the title rows and the column headers on row 4; grid
        ' row 0 goes to sheet row 5.
        For linha = 0 To gridref.RowCount - 1
            For coluna = 0 To gridref.ColumnCount - 1
                If coluna < 24 Then
                    sheet.Cells(linha + 5, coluna + 1) = gridref.Item(coluna, linha).Value
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        Next


        ' Columns G and H keep their values only when var_especial is 1; column U is always
        ' emptied.
        If var_especial <> 1 Then
            sheet.Columns(7).ClearContents
            sheet.Columns(8).ClearContents
        End If

        sheet.Columns(21).ClearContents


        ' The number format for M:Q is applied again after the data is written.
        faixa = sheet.Range("M5", "Q" & gridref.RowCount + 5)
        faixa.NumberFormat = "#,##0.00"


        sheet.Range("B:D").Columns.AutoFit
        sheet.Range("I:J").Columns.AutoFit
        sheet.Range("M:X").Columns.AutoFit

        ' Borders cover the header row 4 down to the last data row, RowCount + 4.
        sheet.Range("A4", "X" & gridref.RowCount + 4).borders.linestyle = 1

        'salva
        Dim TextSave As New System.Windows.Forms.SaveFileDialog()
        ' The inputs are unlocked as soon as the dialog closes, whether or not the user saves.
        TextSave.FileName = "Referencias_produtos.xls"
        TextSave.Filter = "Excel |*.xls"
        TextSave.Title = "Salvar"
        Dim resposta As DialogResult = TextSave.ShowDialog()

        GroupCarreg.Visible = False
        GroupBox1.Enabled = True
        txtarca.Enabled = True
        txtref.Enabled = True
        txtmont.Enabled = True
        txtlanc.Enabled = True
        txtaplica.Enabled = True
        Button9.Enabled = True

        ' FileFormat 56 is Excel's 97-2003 .xls format, matching the dialog filter. A cancelled dialog
        ' saves nothing.
        If resposta = Windows.Forms.DialogResult.OK Then wb.SaveAs(TextSave.FileName, FileFormat:=56) Else wb.Close(False)
        xls.Quit()

        ' Any process whose name contains EXCEL and has no main window title is killed, which
        ' covers the hidden instance started here.
        Dim proclist() As Process = Process.GetProcesses

        For Each proc As Process In proclist
            If UCase(proc.ProcessName) Like "*EXCEL*" Then
                If proc.MainWindowTitle = "" Then
                    proc.Kill()
                End If
            End If
        Next


        Exit Sub
err_:
        ' Every failure shows both the error and the Excel-not-installed notice, quits Excel if it
        ' was started, then unlocks the inputs.
        MsgBox(Err.Number & " - " & Err.Description)

        MsgBox("Para utilizar esse recurso é necessário o MICROSOFT EXCEL INSTALADO", MsgBoxStyle.Information)
        If xls IsNot Nothing Then xls.Quit()
        GroupBox1.Enabled = True
        txtarca.Enabled = True
        txtref.Enabled = True
        txtmont.Enabled = True
        txtlanc.Enabled = True
        txtaplica.Enabled = True
        Button9.Enabled = True
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' The serial panel opens only while var_especial is 0.
        If var_especial = 0 Then
            Groupserial.Visible = True
        End If
    End Sub

    Private Sub txtemail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtemail.TextChanged

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        On Error GoTo er
        ' A blank name stops registration before anything is written or sent.
        If Trim(txtnome.Text) = "" Then
            MsgBox("Favor Preencher Nome/Razão Social")
            Exit Sub
        End If

        Button12.Enabled = False
        Dim var_texto As String
        ' Fields are joined with <br> line breaks into one message body.
        var_texto = "Nome/Razão:" & txtnome.Text & "<br><br>CNPJ:" & Maskedcnpj.Text & "<br><br>Fone:" & txttelefone.Text & "<br><br>Email:" & txtemail.Text

        ' key.txt in the startup folder is created or overwritten with the trimmed name.
        Dim sw2 As StreamWriter = File.CreateText(Application.StartupPath + "\key.txt")
        ' Write a line of text.
        sw2.WriteLine(Trim(txtnome.Text))
        ' Close the stream.
        sw2.Close()

        enviaMensagemEmail("supXom.br", "supoXr", "", "venXr", "Catalogo Digital (Referencias) - Cadastro", var_texto, "maXm.br")
        Group_FORMULA.Visible = False
        Label16.Enabled = True
        txtarca.Enabled = True
        Label1.Enabled = True
        Label2.Enabled = True
        Label3.Enabled = True
        gridref.Enabled = True
        Button1.Enabled = True
        txtref.Enabled = True
        txtaplica.Enabled = True
        txtmont.Enabled = True
        GroupBox1.Enabled = True
        Button9.Enabled = True
        lbversao.Enabled = True
        Button12.Enabled = True
        Groupserial.Visible = False
        ' Success and failure both restore the same controls, hide the panels and reload the grid
        ' through CarregaDados.
        CarregaDados()
        Exit Sub

' After an error, the stored key and message may or may not have gone through, but the form is put
' back the same way as on success.
er:
        MsgBox(Err.Number & " - " & Err.Description)
        Group_FORMULA.Visible = False
        Button12.Enabled = True
        Label16.Enabled = True
        txtarca.Enabled = True
        Label1.Enabled = True
        Label2.Enabled = True
        Label3.Enabled = True
        gridref.Enabled = True
        Button1.Enabled = True
        txtref.Enabled = True
        txtaplica.Enabled = True
        txtmont.Enabled = True
        GroupBox1.Enabled = True
        Button9.Enabled = True
        lbversao.Enabled = True
        Button12.Enabled = True
        Groupserial.Visible = False
        CarregaDados()
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub Referencias_Produtos_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged

    End Sub

    ''' <summary>
    ''' The grid reloads on every text change, so each keystroke triggers a full CarregaDados.
    ''' </summary>
    Private Sub txtlanc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtlanc.TextChanged
        CarregaDados()
    End Sub

    ''' <summary>
    ''' Clearing ImageLocation drops the shown picture before the grid is brought back in place of
    ''' the image panel.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        PictureBox1.ImageLocation = Nothing
        groupimg.Visible = False
        gridref.Visible = True
    End Sub
End Class
