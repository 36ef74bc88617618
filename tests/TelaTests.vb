Imports System.IO

''' <summary>The export to Excel's stand-in, the company site through Explorer's, and the grid's layout.</summary>
Public Class TelaTests

    ''' <summary>
    ''' Runs twice: with var_especial 0 the headers of columns G and H and the value in G are
    ''' expected empty, while with 1 they hold the DV reference headers and value; the Montadora
    ''' header stays in both cases.
    ''' </summary>
    <Theory>
    <InlineData(0, "", "")>
    <InlineData(1, "Nº Ref DV1", "DV-11")>
    Public Sub ExportaTituloFiltroCabecalhoELinhas(especial As Integer, colunaG As String, valorG As String)
        NovoBanco()
        Dim arquivo = Path.Combine(Environment.CurrentDirectory, "Referencias_produtos.xls")
        ' Deleting the file first means the read below can only see what this export wrote.
        File.Delete(arquivo)
        Using janela = NovaJanela()
            Mensagens(Sub() janela.txtmont.Text = "FIAT")
            Chama(janela, "consulta_referencias")
            janela.var_especial = especial
            ' The only message recorded while the click runs must be "Salvar".
            Assert.Equal({"Salvar"}, Mensagens(Sub() Clica(janela, "Button9_Click")))
            ' The file is read as tab-separated text despite its .xls name: title at row 0, filter
            ' at row 1, headers at row 3 and the single FIAT product at row 4.
            Dim linhas = File.ReadAllLines(arquivo).Select(Function(l) l.Split(vbTab)).ToArray()
            Assert.Equal(5, linhas.Length)
            Assert.Equal("DRANOTRA RETENTORES - REFERENCIAS COMERCIAIS", linhas(0)(0))
            Assert.Equal("FILTRO: MONTADORA: FIAT", linhas(1)(0))
            Assert.Equal({"Nº Arca", "Tipo"}, linhas(3).Take(2))
            Assert.Equal({colunaG, "Nº Ref DV2", "Montadora"}.Select(Function(t) If(especial = 1 Or t = "Montadora", t, "")), linhas(3).Skip(6).Take(3))
            Assert.Equal({"", "Ncm"}, linhas(3).Skip(20).Take(2))
            Assert.Equal({"1001", "BA"}, linhas(4).Take(2))
            Assert.Equal({valorG, "FIAT"}, {linhas(4)(6), linhas(4)(8)})
            Assert.Equal("", linhas(4)(20))
            ' Both controls must be enabled again once the export finishes.
            Assert.True(janela.Button9.Enabled And janela.txtmont.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ExportacaoCanceladaNaoGrava()
        NovoBanco()
        Dim arquivo = Path.Combine(Environment.CurrentDirectory, "Referencias_produtos.xls")
        File.Delete(arquivo)
        Using janela = NovaJanela()
            Chama(janela, "consulta_referencias")
            ' Answering the save prompt with Cancel must leave no file behind and keep the button
            ' usable.
            Assert.Equal({"Salvar"}, Mensagens(Sub() Clica(janela, "Button9_Click"), DialogResult.Cancel))
            Assert.False(File.Exists(arquivo))
            Assert.True(janela.Button9.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SiteDaEmpresaAbreNoExplorer()
        Dim registro = "/tmp/welriza-stand-ins.log"
        File.Delete(registro)
        Using janela = NovaJanela()
            Clica(janela, "Button5_Click_1")
        End Using
        ' The result is polled for, because whatever the click starts may write the log after the
        ' click returns.
        Espera(Function() File.Exists(registro))
        Assert.Equal("explorer http://www.company.example", File.ReadAllText(registro).Trim())
    End Sub

    <Fact>
    Public Sub GradeAbaixoDosFiltrosAoRedimensionarOuNoBotao()
        Using janela = NovaJanela()
            janela.Size = New Size(1000, 700)
            ' At a 1000x700 window the grid sits at (12,133) and is 950x500; the next line
            ' scrambles its bounds so that Button6 has to rebuild the same layout.
            Assert.Equal(New Rectangle(12, 133, 950, 500), janela.gridref.Bounds)
            janela.gridref.Bounds = New Rectangle(0, 0, 10, 10)
            Clica(janela, "Button6_Click")
            Assert.Equal(New Rectangle(12, 133, 950, 500), janela.gridref.Bounds)
        End Using
    End Sub
End Class
