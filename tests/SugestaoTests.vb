''' <summary>The grid's right-click menu: suggest a change or a deletion (their e-mail fails on the hidden addresses).</summary>
Public Class SugestaoTests

    ''' <summary>
    ''' Opens a registered window over fresh sample rows and runs the search.
    ''' </summary>
    Private Shared Function Aberta() As Referencias_Produtos
        NovoBanco()
        Dim janela = JanelaAberta()
        Chama(janela, "consulta_referencias")
        ' The grid lists codes from 1004 down to 1001, so row 3 is code 1001, the row whose values
        ' the change panel is expected to show.
        janela.gridref.CurrentCell = janela.gridref.Rows(3).Cells(0)
        Return janela
    End Function

    <Fact>
    Public Sub AlteracaoPreencheDaLinhaCancelaOuEnviaEmMaiusculas()
        Using janela = Aberta()
            ' The suggestion menu is the grid's right-click menu.
            Assert.Same(janela.ContextMenuStrip1, janela.gridref.ContextMenuStrip)
            Clica(janela, "ToolStripMenuItem2_Click")
            Assert.True(janela.GroupBoxalter.Visible)
            ' The change panel is filled from the current row: code, key, reference, maker,
            ' application, model and original number.
            Assert.Equal({"1001", "1", "SB-100", "FIAT", "UNO", "UNO 1.0", "46.123-45"},
                         {janela.txtarca_a.Text, janela.txtpk.Text, janela.txtref_a.Text, janela.txtmont_a.Text, janela.txtaplica_a.Text, janela.txtmod_a.Text, janela.txtori_a.Text})
            ' While the panel is open, the grid, the reference box and the measures group are
            ' disabled; Button4 closes the panel and enables them again.
            Assert.False(janela.gridref.Enabled Or janela.txtref.Enabled Or janela.GroupBox1.Enabled)
            Clica(janela, "Button4_Click")
            Assert.False(janela.GroupBoxalter.Visible)
            Assert.True(janela.gridref.Enabled And janela.txtref.Enabled And janela.GroupBox1.Enabled)

            Clica(janela, "ToolStripMenuItem2_Click")
            janela.txtmont_a.Text = " fiat brasil "
            ' Sending throws a FormatException, which reflection wraps. The assertions after it
            ' show that the trimmed, uppercase maker had already reached both the box and cell 8.
            Dim erro = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() Clica(janela, "Button3_Click_2"))
            Assert.IsType(Of FormatException)(erro.InnerException)
            Assert.Equal("FIAT BRASIL", janela.txtmont_a.Text)
            Assert.Equal("FIAT BRASIL", janela.gridref.CurrentRow.Cells(8).Value)
        End Using
    End Sub

    ''' <summary>An empty grid (the search never ran), then a loaded grid with no row selected.</summary>
    <Fact>
    Public Sub MenuSemLinhaNaoFazNada()
        NovoBanco()
        Using janela = JanelaAberta()
            ' Yes is given as the answer in advance, yet with an empty grid the deletion opens no
            ' box at all.
            Assert.Empty(Mensagens(Sub() Clica(janela, "ToolStripMenuItem1_Click"), DialogResult.Yes))
            Clica(janela, "ToolStripMenuItem2_Click")
            Assert.False(janela.GroupBoxalter.Visible)
            Chama(janela, "consulta_referencias")
            ' With rows loaded but none selected, the deletion still asks nothing and all 4 rows
            ' remain.
            janela.gridref.ClearSelection()
            Assert.Empty(Mensagens(Sub() Clica(janela, "ToolStripMenuItem1_Click"), DialogResult.Yes))
            Assert.Equal(4, janela.gridref.RowCount)
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.No, "1004 1003 1002 1001")>
    <InlineData(DialogResult.Yes, "1004 1003 1002")>
    Public Sub ExclusaoConfirmadaTiraALinhaDaGrade(resposta As DialogResult, restantes As String)
        Using janela = Aberta()
            Dim erro As Exception = Nothing
            Dim vistas = Mensagens(Sub()
                                       Try
                                           ' The exception is caught inside the action so that
                                           ' Mensagens still returns the boxes it saw.
                                           Clica(janela, "ToolStripMenuItem1_Click")
                                       Catch ex As Reflection.TargetInvocationException
                                           erro = ex.InnerException
                                       End Try
                                   End Sub, resposta)
            Assert.Equal({"Deseja Excluir a Linha(s) selecionadas?"}, vistas)
            Assert.Equal(restantes.Split(" "c), janela.gridref.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
            ' Yes removes 1001 from the grid before the FormatException is raised; No leaves all
            ' four rows and raises no error.
            If resposta = DialogResult.Yes Then Assert.IsType(Of FormatException)(erro) Else Assert.Null(erro)
        End Using
    End Sub
End Class
