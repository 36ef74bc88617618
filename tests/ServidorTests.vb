Imports System.IO
Imports System.Net

''' <summary>The jobs that talk to the catalogue server's stand-in (http://catalogo.example, started by tests/run.sh).</summary>
Public Class ServidorTests
    ''' <summary>
    ''' Servido appends a file name to this folder address, and the CheckAddress theory uses it for
    ''' one reachable file and one missing file.
    ''' </summary>
    Private Const Catalogo As String = "http://catalogo.example/catalogo/downloads/CATALOGO/"
    ''' <summary>A date before the served database's (versao_banco.txt, written when the stand-in started).</summary>
    Private Shared ReadOnly DataAntiga As New Date(2020, 1, 1)

    ''' <summary>Makes a dat.xdat older than the served database and returns its bytes.</summary>
    Private Shared Function BancoAntigo() As Byte()
        Dim arquivo = NovoBanco()
        ' The tests rely on the last write time deciding whether a database update is offered: a
        ' past time gets the warning, and a future one, as in the next test, does not.
        File.SetLastWriteTime(arquivo, DataAntiga)
        ' The bytes are returned so a test can later prove that dat.xdat, or its dated backup,
        ' still holds exactly this old file.
        Return File.ReadAllBytes(arquivo)
    End Function

    Private Shared Function Servido(arquivo As String) As Byte()
        ' Fetches the file directly from the server, giving the bytes that a successful download
        ' must have written.
        Return New WebClient().DownloadData(Catalogo & arquivo)
    End Function

    ''' <summary>Where the stand-in serves arquivo from: stubs/www, seen from the tests' folder.</summary>
    Private Shared Function NoServidor(arquivo As String) As String
        ' The relative path climbs four folders up from the program's folder. Tests rename,
        ' overwrite or delete files here to change what the server hands out.
        Return Path.Combine(Application.StartupPath, "../../../../stubs/www/catalogo/downloads/CATALOGO", arquivo)
    End Function

    <Fact>
    Public Sub InicioAvisaProgramaEBancoNovos()
        BancoAntigo()
        Using janela = NovaJanela()
            ' ver_versao_txt must report a newer program first: the label's wording, tipo_atualiza
            ' set to "exe" and the colour red.
            Chama(janela, "ver_versao_txt")
            Assert.StartsWith("Existe nova versão click aqui." & vbLf, janela.lbversao.Text)
            Assert.Equal("exe", Campo(janela, "tipo_atualiza"))
            Assert.Equal(Color.Red, janela.lbversao.ForeColor)
            ' Button7 and Button8 each change the label's wording. After Button7, tipo_atualiza is
            ' "banco", the value that the download tests below also leave when a database update
            ' is still pending.
            Clica(janela, "Button7_Click")
            Assert.StartsWith("Existe nova versão click aqui para Atualizar." & vbLf, janela.lbversao.Text)
            Assert.Equal("banco", Campo(janela, "tipo_atualiza"))
            Clica(janela, "Button8_Click")
            Assert.StartsWith("Existe nova versão click aqui para Atualizar" & vbLf & " (", janela.lbversao.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BancoMaisNovoQueOServidorNaoAvisa()
        ' A write time one day ahead makes the local database newer than the served one, so
        ' ver_versao_txt_banco must leave the label as it was and tipo_atualiza empty.
        File.SetLastWriteTime(NovoBanco(), Now.AddDays(1))
        Using janela = NovaJanela()
            Dim texto = janela.lbversao.Text
            Chama(janela, "ver_versao_txt_banco")
            Assert.Equal(texto, janela.lbversao.Text)
            Assert.Equal("", Campo(janela, "tipo_atualiza"))
        End Using
    End Sub

    ''' <summary>Also after an export, which sets the shared progress bar's range for itself.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub CliqueComBancoNovoBaixaETrocaODatXdat(depoisDeExportar As Boolean)
        Dim antigo = BancoAntigo()
        ' Deletes earlier dated backups so that Single below finds exactly the one this download
        ' makes.
        For Each velho In Directory.GetFiles(Application.StartupPath, "dat*-*.xdat")
            File.Delete(velho)
        Next
        ' Deletes any earlier export so that, in the True case, each run exports afresh and only
        ' the save dialog titled Salvar is recorded.
        File.Delete(Path.Combine(Environment.CurrentDirectory, "Referencias_produtos.xls"))
        Using janela = JanelaAberta()
            ' The True case exports first, which sets the shared progress bar's range; the
            ' download must still end with the bar at 100.
            If depoisDeExportar Then Assert.Equal({"Salvar"}, Mensagens(Sub() Clica(janela, "Button9_Click")))
            Dim vistas = Mensagens(Sub()
                                       ' The download runs asynchronously. The loading panel is
                                       ' visible right after the click, and Espera pumps messages
                                       ' until the panel hides again, for at most ten seconds.
                                       Clica(janela, "lbversao_Click")
                                       Assert.True(janela.GroupCarreg.Visible)
                                       Espera(Function() Not janela.GroupCarreg.Visible)
                                   End Sub)
            ' The success message comes first, then the expiry message, in that order.
            Assert.Equal({"Atualizado com sucesso", Expirado}, vistas)
            Assert.Equal(Servido("dat2.xdat"), File.ReadAllBytes(Path.Combine(Application.StartupPath, "dat.xdat")))
            ' The old dat.xdat survives unchanged as a dated backup, while dat.xdat now holds the
            ' server's dat2.xdat.
            Assert.Equal(antigo, File.ReadAllBytes(Directory.GetFiles(Application.StartupPath, "dat*-*.xdat").Single()))
            Assert.Equal("Você já está utilizando a versão mais nova", janela.lbversao.Text)
            Assert.Equal(Color.Green, janela.lbversao.ForeColor)
            ' "JAOK" together with the green label records that no update remains.
            Assert.Equal("JAOK", Campo(janela, "tipo_atualiza"))
            Assert.Equal(100, janela.ProgressBar1.Value)
            Assert.StartsWith("Baixados : ", janela.lbbaixado.Text)
            Assert.Equal("Status: Concluído !", janela.lbdown.Text)
        End Using
    End Sub

    ''' <summary>The served file missing (404), or the old file's backup name taken: dat.xdat stays, no success.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FalhaNoDownloadOuNaTrocaMantemODatXdat(semArquivoServido As Boolean)
        Dim antigo = BancoAntigo()
        Dim servido = NoServidor("dat2.xdat")
        If semArquivoServido Then
            ' Renaming the served file makes the server answer 404 for it; the Finally block
            ' renames it back so later tests still find it.
            File.Move(servido, servido & ".fora")
        Else
            ' Writes 31 empty files, one for each second from now to now plus 30 s, in the
            ' dd-MM-yyyy HH.mm.ss form. This takes every backup name the swap could choose while
            ' the test runs, so the old dat.xdat cannot be moved aside.
            For segundos = 0 To 30
                File.WriteAllText(Path.Combine(Application.StartupPath, "dat" & Format(Now.AddSeconds(segundos), "dd-MM-yyyy HH.mm.ss") & ".xdat"), "")
            Next
        End If
        Try
            Using janela = JanelaAberta()
                Dim vistas = Mensagens(Sub()
                                           Clica(janela, "lbversao_Click")
                                           ' Waits while the status starts with "Status: A"; any
                                           ' other status, such as the failure text, ends the
                                           ' wait.
                                           Espera(Function() Not janela.lbdown.Text.StartsWith("Status: A"))
                                       End Sub)
                Assert.DoesNotContain("Atualizado com sucesso", vistas)
                ' Both failures show exactly one box, and it is not the success message.
                Assert.Single(vistas)
                Assert.Equal("Status: Falhou !", janela.lbdown.Text)
                ' tipo_atualiza stays "banco", so the update is still offered after the failure.
                Assert.Equal("banco", Campo(janela, "tipo_atualiza"))
                Assert.Equal(antigo, File.ReadAllBytes(Path.Combine(Application.StartupPath, "dat.xdat")))
            End Using
        Finally
            If semArquivoServido Then File.Move(servido & ".fora", servido)
        End Try
    End Sub

    <Fact>
    Public Sub FecharDuranteODownloadCancela()
        Dim antigo = BancoAntigo()
        Using janela = JanelaAberta()
            Dim vistas = Mensagens(Sub()
                                       Clica(janela, "lbversao_Click")
                                       ' downloading reports IsBusy right after the click, so
                                       ' cancela_download acts on a download that is still
                                       ' running. Afterwards no box is seen and dat.xdat keeps its
                                       ' old bytes.
                                       Assert.True(Campo(janela, "downloading").IsBusy)
                                       Chama(janela, "cancela_download")
                                       Espera(Function() janela.lbdown.Text.StartsWith("Status: C"))
                                   End Sub)
            Assert.Empty(vistas)
            Assert.Equal("Status: Cancelado.", janela.lbdown.Text)
            Assert.Equal(antigo, File.ReadAllBytes(Path.Combine(Application.StartupPath, "dat.xdat")))
        End Using
    End Sub

    <Fact>
    Public Sub VersaoDoInstaladorDecideAAtualizacao()
        Dim instalador = NoServidor("instalador_welriza.exe")
        ' The served installer's bytes are kept so the Finally block can restore them after they
        ' are overwritten and then deleted.
        Dim original = File.ReadAllBytes(instalador)
        Using janela = NovaJanela()
            Assert.Equal(0, Chama(janela, "verifica_versao"))
            Assert.Equal("Existe versão nova 1.0.0.1 click para atualizar", janela.lbversao.Text)
            Assert.Equal(original, File.ReadAllBytes(Path.GetTempPath() & "instalador_welriza.exe"))
            Try
                ' Copying welriza.exe over the installer makes the served version equal the
                ' program's, so verifica_versao returns 1 and the label turns green.
                File.Copy(Path.Combine(Application.StartupPath, "welriza.exe"), instalador, True)
                Assert.Equal(1, Chama(janela, "verifica_versao"))
                Assert.Equal("Você já está utilizando a versão mais nova", janela.lbversao.Text)
                Assert.Equal(Color.Green, janela.lbversao.ForeColor)
                ' Neither the LAN address nor the catalogue server has it: the third try fails too, and the user is told.
                File.Delete(instalador)
                Assert.Equal({"Impossível Atualizar automaticamente, por favor visite o site www.catalogo.example na area de downloads e baixe a nova versão"},
                             Mensagens(Sub() Assert.Equal(1, Chama(janela, "verifica_versao"))))
            Finally
                File.WriteAllBytes(instalador, original)
            End Try
        End Using
    End Sub

    <Theory>
    <InlineData("1001", "Medidas: 30,00 x 47,00 x 7,00" & vbLf, "15/03/2020")>
    <InlineData("1002", "Medidas: 35,00 x 52,00 x 8,00/10,00" & vbLf, "01/06/2021")>
    <InlineData("1003", "Medidas: 40,00 x 62,00/70,00 x 9,00" & vbLf, "20/11/2019")>
    <InlineData("1004", "Medidas: 55,00 x 80,00/90,00 x 10,00/12,00" & vbLf, "10/02/2022")>
    Public Sub DuploCliqueMostraFotoEDescricao(codigo As String, medidas As String, lancamento As String)
        NovoBanco()
        Using janela = JanelaAberta()
            Chama(janela, "consulta_referencias")
            ' The unfiltered grid lists codes from 1004 down to 1001, so the row is looked up by
            ' its code instead of by its index.
            Dim linha = janela.gridref.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = codigo).Index
            ' The current cell and the event's row index are set to the same row before the
            ' handler is called.
            janela.gridref.CurrentCell = janela.gridref.Rows(linha).Cells(0)
            Chama(janela, "gridref_CellDoubleClick", janela.gridref, New DataGridViewCellEventArgs(0, linha))
            Assert.Equal("http://catalogo.example/produtos/" & codigo & ".jpg", janela.PictureBox1.ImageLocation)
            Assert.True(janela.groupimg.Visible)
            Assert.False(janela.gridref.Visible)
            Assert.Equal("Nº DRANOTRA: " & codigo & " - " & janela.gridref.Rows(linha).Cells(1).Value, janela.lbprod.Text)
            ' Where a product has two values for a measure, they appear joined by a slash, as in
            ' 1002's 8,00/10,00. The description ends with the launch date followed by vbLf and
            ' vbCr.
            Assert.Contains(medidas, janela.lbdesc.Text)
            Assert.EndsWith("Lançamento: " & lancamento & vbLf & vbCr, janela.lbdesc.Text)
            ' Button11 clears ImageLocation, hides the photo panel and shows the grid again.
            Clica(janela, "Button11_Click")
            Assert.Null(janela.PictureBox1.ImageLocation)
            Assert.False(janela.groupimg.Visible)
            Assert.True(janela.gridref.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DicaDeDuploCliqueSoNasColunasDeZeroASeis()
        NovoBanco()
        Using janela = NovaJanela()
            Chama(janela, "consulta_referencias")
            ' Formats column 6 and column 7 of row 0; only column 6, the last of columns zero to
            ' six, receives the double-click hint.
            For Each coluna In {6, 7}
                Chama(janela, "gridref_CellFormatting", janela.gridref, New DataGridViewCellFormattingEventArgs(coluna, 0, "", GetType(String), New DataGridViewCellStyle()))
            Next
            Assert.Equal("Duplo Click para mostrar Foto e informações.", janela.gridref.Rows(0).Cells(6).ToolTipText)
            Assert.Equal("", janela.gridref.Rows(0).Cells(7).ToolTipText)
        End Using
    End Sub

    <Theory>
    <InlineData(Catalogo & "versao.txt", True)>
    <InlineData(Catalogo & "nao_existe.txt", False)>
    <InlineData("catalogo sem protocolo", False)>
    <InlineData("http://host.invalid/", False)>
    Public Sub CheckAddressSoParaEnderecoQueResponde(url As String, esperado As Boolean)
        Using janela = NovaJanela()
            ' True only for the existing file. A missing file, text without a scheme and a host
            ' that doesn't resolve all give False.
            Assert.Equal(esperado, janela.CheckAddress(url))
        End Using
    End Sub

    <Fact>
    Public Sub BaixaArquivoDadosGravaDatXdat2()
        Dim destino = Path.Combine(Application.StartupPath, "dat.xdat2")
        File.Delete(destino)
        Using janela = NovaJanela()
            ' baixa_arquivo_dados writes the server's dat.xdat to dat.xdat2 beside the program.
            ' The Using block disposes the window before the bytes are compared.
            janela.baixa_arquivo_dados()
        End Using
        Assert.Equal(Servido("dat.xdat"), File.ReadAllBytes(destino))
    End Sub
End Class
