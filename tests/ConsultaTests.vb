Public Class ConsultaTests

    Private Shared Function Codigos(janela As Referencias_Produtos) As String()
        Return janela.gridref.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>Types in search boxes (name, text, …), each TextChanged meeting the expiry check, then runs the code behind it.</summary>
    Private Shared Function Pesquisa(ParamArray nomesETextos() As String) As Referencias_Produtos
        Dim janela = NovaJanela()
        For i = 0 To nomesETextos.Length - 1 Step 2
            Dim caixa = janela.Controls.Find(nomesETextos(i), True)(0)
            Dim texto = nomesETextos(i + 1)
            Assert.Equal({Expirado}, Mensagens(Sub() caixa.Text = texto))
        Next
        Assert.Equal(0, janela.gridref.RowCount)
        Chama(janela, "consulta_referencias")
        Return janela
    End Function

    <Fact>
    Public Sub PesquisaPorMontadoraPreencheGradeEContagemAtrasDaValidade()
        NovoBanco()
        Using janela = Pesquisa("txtmont", "FIAT")
            Assert.Equal({"1001"}, Codigos(janela))
            Assert.Equal("Registros Localizados: 1", janela.TXTQTD.Text)
            Assert.Equal("Lançamento", janela.gridref.Columns(19).Name)
            Assert.False(janela.gridref.Columns(20).Visible)
            Assert.False(janela.gridref.Columns(7).Visible)
            Assert.Equal("#0.00", janela.gridref.Columns(12).DefaultCellStyle.Format)
        End Using
    End Sub

    ''' <summary>
    ''' Measures: a range, a minimum, a decimal with spaces, text ignored, in the order of the measures. Launch date: a
    ''' range, a start, text ignored. The reference without its punctuation; the application in the model too.
    ''' </summary>
    <Theory>
    <InlineData("txtint", "30-50", "1001 1002 1003")>
    <InlineData("txtext", "62", "1003 1004")>
    <InlineData("txtalt", "7.5 - 9", "1002 1003")>
    <InlineData("txtext2", "abc", "1001 1002 1003 1004")>
    <InlineData("txtlanc", "01/01/2020-31/12/2021", "1002 1001")>
    <InlineData("txtlanc", "01/06/2021", "1004 1002")>
    <InlineData("txtlanc", "ontem", "1004 1003 1002 1001")>
    <InlineData("txtref", "sb-1.00", "1001")>
    <InlineData("txtaplica", "1.6", "1002")>
    Public Sub FiltroDeCadaCaixa(nome As String, texto As String, esperados As String)
        NovoBanco()
        Using janela = Pesquisa(nome, texto)
            Assert.Equal(esperados.Split(" "c), Codigos(janela))
        End Using
    End Sub

    <Fact>
    Public Sub MedidaComOutroFiltroVoltaAOrdemDoCatalogo()
        NovoBanco()
        Using janela = Pesquisa("txtint", "30-60", "txtarca", "100")
            Assert.Equal({"1004", "1003", "1002", "1001"}, Codigos(janela))
        End Using
    End Sub
End Class
