' Handles the reference grid's menu actions on this form: deleting the selected rows and editing
' the current row. Deletion takes each selected row's key from cell 20 and builds SQL delete text
' and an HTML summary from it. It removes those rows from the grid, then passes the text to
' excluir_linha. Editing takes two steps: ToolStripMenuItem2 copies the current row into the
' GroupBoxalter fields and locks the rest of the form, then Button3 writes the edits back to the
' row and builds update statements for altera_linha. Resizing and Button6 both rebuild the layout
' through REMONTA_TELA.
Imports System.Data.SqlClient
Partial Public Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes every selected row. Each row is put in front of the text built so far, so for keys A
    ''' then B, sql_ref becomes " 'B' , 'A' ,". In the same way, B's usu_tcat_net delete and B's
    ''' summary block come before A's.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim sql_tcat As String = "", sql_ref As String = "", resumo As String = ""
        If Me.gridref.ColumnCount < 0 Then Exit Sub
        If Me.gridref.RowCount < 1 Then Exit Sub
        ' Without a selection there is nothing to delete, so the form and the grid stay unchanged.
        If Me.gridref.SelectedRows.Count < 1 Then Exit Sub

        txtpk.Text = Me.gridref.CurrentRow.Cells(19).Value.ToString()

        ' Nothing is touched unless the user answers Yes, including the grid rows.
        If MessageBox.Show("Deseja Excluir a Linha(s) selecionadas?", "REF Dranotra", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' DoEvents lets the progress group paint before the loop starts its work on the UI
            ' thread.
            Application.DoEvents()
            ProgressBar1.Maximum = 100
            ProgressBar1.Value = 0
            GroupCarreg.Visible = True
            Application.DoEvents()

            For Each row As DataGridViewRow In gridref.SelectedRows()
                Application.DoEvents()
                ' The bar advances 5 per row, and Math.Min caps it at 100. After 20 rows it stays
                ' full, and the later +25 is capped the same way.
                ProgressBar1.Value = Math.Min(ProgressBar1.Value + 5, ProgressBar1.Maximum)
                GroupCarreg.Refresh()
                Application.DoEvents()
                ' LiteralSql quotes each key, so a key of O'X enters the list as 'O''X'.
                sql_ref = " " & LiteralSql(row.Cells(20).Value) & " ," & sql_ref
                ' Statements are chained with " <br> " rather than a semicolon. excluir_linha
                ' receives them as one string.
                sql_tcat = "delete from usu_tcat_net where  usu_codcat= " & LiteralSql(row.Cells(20).Value) & " <br> " & sql_tcat

                ' One summary block per row is built from cells 0, 1 and 4 to 14. A blank line
                ' (<br><br>) separates each block from the blocks built before it.
                resumo = "<b>N Dranotra:</b> " & row.Cells(0).Value & "<br><b>Mod:</b> " & row.Cells(1).Value & "<br><b>N RefSB:</b> " & row.Cells(4).Value & "<br><b>N RefCT:</b> " & row.Cells(5).Value & "<br><b>N RefDV:</b> " & row.Cells(6).Value & " / " & row.Cells(7).Value & "<br><b>Montadora:</b> " & row.Cells(8).Value & "<br><b>N Original:</b> " & row.Cells(9).Value & "<br><b>Aplicação:</b> " & row.Cells(10).Value & "<br><b>Apl. Mod:</b> " & row.Cells(11).Value & "<br><b>Medida(Int, Ext, Alt):</b> " & row.Cells(12).Value & " x " & row.Cells(13).Value & " x " & row.Cells(14).Value & "<br><br>" & resumo
                ' The row leaves the grid here, before excluir_linha runs any SQL.
                gridref.Rows.Remove(row)
            Next
            ' Drops the trailing comma left by the loop. There is at least one selected row (checked
            ' above), because an empty list would give Mid a length of -1.
            sql_ref = Mid(sql_ref, 1, Len(sql_ref) - 1)
            ' One statement covers every key. For keys A then B it reads "delete from referencias
            ' where pk in (  'B' , 'A' ) ".
            sql_ref = "delete from referencias where   pk in ( " & sql_ref & ") "
            ProgressBar1.Value = Math.Min(ProgressBar1.Value + 25, ProgressBar1.Maximum)

            ' As in altera_linha, the arguments are the usu_tcat_net statements, the HTML summary, then
            ' the referencias statement.
            excluir_linha(sql_tcat, resumo, sql_ref)

            TXTQTD.Text = "Registros Localizados: 0"
            ' After the removals, the count shows only the rows still in the grid.
            TXTQTD.Text = "Registros Localizados: " & gridref.RowCount.ToString
        End If
    End Sub

    ''' <summary>
    ''' Converts any value into a quoted SQL text literal by doubling the single quotes inside it.
    ''' Nothing becomes '' because Convert.ToString returns an empty string for it, and the number
    ''' 42 becomes '42'.
    ''' </summary>
    Private Function LiteralSql(ByVal valor As Object) As String
        Return "'" & Replace(Convert.ToString(valor), "'", "''") & "'"
    End Function

    Private Sub txtmont_a_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmont_a.TextChanged

    End Sub

    ''' <summary>
    ''' Starts an edit of the current row. It copies cells 4, 8, 10, 11, 9 and 0 into the _a boxes
    ''' and the key in cell 20 into txtpk. It then disables the grid and the search controls, so the
    ''' current row cannot change until Button4 re-enables them.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        If Me.gridref.ColumnCount < 0 Then Exit Sub
        If Me.gridref.RowCount < 1 Then Exit Sub
        txtref_a.Text = Me.gridref.CurrentRow.Cells(4).Value.ToString()
        txtmont_a.Text = Me.gridref.CurrentRow.Cells(8).Value.ToString()
        txtaplica_a.Text = Me.gridref.CurrentRow.Cells(10).Value.ToString()
        txtmod_a.Text = Me.gridref.CurrentRow.Cells(11).Value.ToString()
        txtori_a.Text = Me.gridref.CurrentRow.Cells(9).Value.ToString()
        txtarca_a.Text = Me.gridref.CurrentRow.Cells(0).Value.ToString()
        txtpk.Text = Me.gridref.CurrentRow.Cells(20).Value.ToString()
        txtarca.Enabled = False
        Label1.Enabled = False
        Label2.Enabled = False
        Label3.Enabled = False
        gridref.Enabled = False
        Button1.Enabled = False
        txtref.Enabled = False
        txtaplica.Enabled = False
        txtmont.Enabled = False
        GroupBox1.Enabled = False
        GroupBoxalter.Visible = True
        gridref.Enabled = False


    End Sub

    ''' <summary>
    ''' Undoes the locking done by ToolStripMenuItem2 and hides the edit panel. No grid values or
    ''' database rows change here.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        GroupBoxalter.Visible = False
        gridref.Enabled = True
        Label1.Enabled = True
        Label2.Enabled = True
        Label3.Enabled = True
        Button1.Enabled = True
        txtref.Enabled = True
        txtaplica.Enabled = True
        txtmont.Enabled = True
        txtarca.Enabled = True
        GroupBox1.Enabled = True

    End Sub

    ''' <summary>
    ''' Saves the edit panel. It updates the grid row first, then hands SQL for both tables and a
    ''' summary to altera_linha.
    ''' </summary>
    Private Sub Button3_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sql_ref As String, sql_tcat As String, resumo As String = ""
        Application.DoEvents()
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
        GroupCarreg.Visible = True
        Application.DoEvents()

        ' Each value is trimmed and uppercased and written back to its box, so " abc " becomes
        ' "ABC". The grid and the SQL then carry the same text.
        txtref_a.Text = Trim(UCase(txtref_a.Text))
        txtmont_a.Text = Trim(UCase(txtmont_a.Text))
        txtaplica_a.Text = Trim(UCase(txtaplica_a.Text))
        txtmod_a.Text = Trim(UCase(txtmod_a.Text))
        txtori_a.Text = Trim(UCase(txtori_a.Text))

        ' The grid shows the new values before any database call is made.
        gridref.CurrentRow.Cells(4).Value = txtref_a.Text
        gridref.CurrentRow.Cells(8).Value = txtmont_a.Text
        gridref.CurrentRow.Cells(10).Value = txtaplica_a.Text
        gridref.CurrentRow.Cells(11).Value = txtmod_a.Text
        gridref.CurrentRow.Cells(9).Value = txtori_a.Text

        ' The row is matched by codpro from txtarca_a (cell 0) and by pk from txtpk (cell 20). All
        ' text has its quotes doubled.
        sql_ref = "update referencias set usu_ref1 = '" & Replace(txtref_a.Text, "'", "''") & "', montadora =  '" & Replace(txtmont_a.Text, "'", "''") & "', aplica = '" & Replace(txtaplica_a.Text, "'", "''") & "', usu_modelocat = '" & Replace(txtmod_a.Text, "'", "''") & "', n_original = '" & Replace(txtori_a.Text, "'", "''") & "' where codpro = '" & Replace(txtarca_a.Text, "'", "''") & "' and pk = " & LiteralSql(txtpk.Text) & "   "
        ' The same values go to usu_tcat_net under other column names. For example, txtori_a fills
        ' n_original in referencias but usu_ref here.
        sql_tcat = "update usu_tcat_net set e075pro_usu_ref1 = '" & Replace(txtref_a.Text, "'", "''") & "', usu_montadora =  '" & Replace(txtmont_a.Text, "'", "''") & "',  usu_aplica = '" & Replace(txtaplica_a.Text, "'", "''") & "', usu_modelocat = '" & Replace(txtmod_a.Text, "'", "''") & "', usu_ref = '" & Replace(txtori_a.Text, "'", "''") & "' where usu_codpro = '" & Replace(txtarca_a.Text, "'", "''") & "' and pk = " & LiteralSql(txtpk.Text) & "   "
        ' The summary is read after the grid cells were overwritten, so it shows the edited
        ' values.
        resumo = "<b>N Dranotra:</b> " & gridref.CurrentRow.Cells(0).Value & "<br><b>Tipo:</b> " & gridref.CurrentRow.Cells(1).Value & "<br><b>Ref SB:</b> " & gridref.CurrentRow.Cells(4).Value & "<br><b>Ref CT:</b> " & gridref.CurrentRow.Cells(5).Value & "<br><b>Ref DV1:</b> " & gridref.CurrentRow.Cells(6).Value & "<br><b>Ref DV2:</b> " & gridref.CurrentRow.Cells(7).Value & "<br><b>Montadora:</b> " & gridref.CurrentRow.Cells(8).Value & "<br><b>N Original:</b> " & gridref.CurrentRow.Cells(9).Value & "<br><b>Aplicação:</b> " & gridref.CurrentRow.Cells(10).Value & "<br><b>Apl. Mod:</b> " & gridref.CurrentRow.Cells(11).Value & "<br><b>Medida(Int, Ext, Alt):</b> " & gridref.CurrentRow.Cells(12).Value & " x " & gridref.CurrentRow.Cells(13).Value & " x " & gridref.CurrentRow.Cells(14).Value & "<br><br>"

        altera_linha(sql_tcat, resumo, sql_ref)
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BGW_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

    End Sub

    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

    End Sub

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub

    ''' <summary>
    ''' Every change to txtarca's text, each keystroke included, reloads data through CarregaDados.
    ''' </summary>
    Private Sub txtarca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtarca.TextChanged
        CarregaDados()
    End Sub
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Shell starts explorer with a web address as its argument and returns without waiting for
        ' it.
        Shell("explorer http://www.company.example")
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub Referencias_Produtos_MaximumSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MaximumSizeChanged

    End Sub

    Private Sub Referencias_Produtos_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The same layout rebuild that runs on every resize event, run on demand.
        REMONTA_TELA()
    End Sub

    Private Sub Referencias_Produtos_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd

    End Sub

    Private Sub Referencias_Produtos_AutoValidateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.AutoValidateChanged

    End Sub

    Private Sub Referencias_Produtos_CausesValidationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.CausesValidationChanged

    End Sub

    Private Sub Referencias_Produtos_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DockChanged

    End Sub

    Private Sub Referencias_Produtos_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged

    End Sub

    Private Sub Referencias_Produtos_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged

    End Sub

    Private Sub Referencias_Produtos_PaddingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PaddingChanged

    End Sub

    Private Sub Referencias_Produtos_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged

    End Sub

    Private Sub Referencias_Produtos_RegionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.RegionChanged

    End Sub

    Private Sub Referencias_Produtos_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' This fires repeatedly while the user drags the border, so REMONTA_TELA runs many times
        ' during one resize.
        REMONTA_TELA()
    End Sub

    Private Sub Referencias_Produtos_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Button7 only triggers ver_versao_txt_banco.
        ver_versao_txt_banco()


    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' vbLf splits the label into two lines. The doubled quotes in the literal show as
        ' quotation marks around the second line.
        Me.lbversao.Text = "Existe nova versão click aqui para Atualizar" & vbLf & " (""Problema na Atualização: Execute o APP como Administrador"")"
    End Sub

End Class
