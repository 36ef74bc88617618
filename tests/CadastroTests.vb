Imports System.IO

''' <summary>Registration, the serial panel and the serial generator (key.txt beside the program).</summary>
Public Class CadastroTests
    ''' <summary>
    ''' key.txt beside the program is the registration record that these tests delete, read back or
    ''' expect to find.
    ''' </summary>
    Private Shared ReadOnly Chave As String = Path.Combine(Application.StartupPath, "key.txt")

    <Fact>
    Public Sub SemChaveOCadastroPedeNomeGravaELibera()
        ' Deleting key.txt first puts the window in its unregistered state; File.Delete does
        ' nothing when the file is already absent.
        File.Delete(Chave)
        NovoBanco()
        Dim janela = NovaJanela()
        Using janela
            ' Without key.txt, Show must open no box at all, not even the expiry message that a
            ' registered window meets in Load.
            Assert.Empty(Mensagens(Sub() janela.Show()))
            Assert.True(janela.Group_FORMULA.Visible)
            Assert.Equal(New Point(212, 14), janela.Group_FORMULA.Location)
            Assert.False(janela.txtarca.Enabled Or janela.gridref.Enabled Or janela.Button9.Enabled)
            ' With the name box empty, Button12 shows one message and writes no key.txt.
            Assert.Equal({"Favor Preencher Nome/Razão Social"}, Mensagens(Sub() Clica(janela, "Button12_Click")))
            Assert.False(File.Exists(Chave))

            ' The surrounding spaces must be trimmed away in the single line written to key.txt.
            janela.txtnome.Text = "  Auto Peças Exemplo Ltda "
            ' The first box seen mentions e-mail and the expiry message follows. After that the
            ' form panel is hidden and the search controls are enabled again.
            Dim vistas = Mensagens(Sub() Clica(janela, "Button12_Click"))
            Assert.Equal("Auto Peças Exemplo Ltda", File.ReadAllLines(Chave).Single())
            Assert.Contains("e-mail", vistas(0))
            Assert.Equal({Expirado}, vistas.Skip(1))
            Assert.False(janela.Group_FORMULA.Visible)
            Assert.True(janela.txtarca.Enabled And janela.gridref.Enabled And janela.Button9.Enabled And janela.Button12.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PainelDoSerialFechaVazioOuGravaERecusa()
        NovoBanco()
        Using janela = JanelaAberta()
            Assert.False(janela.Group_FORMULA.Visible)
            Clica(janela, "Button10_Click")
            Assert.True(janela.Groupserial.Visible)
            Clica(janela, "Button2_Click")
            Assert.False(janela.Groupserial.Visible)

            Clica(janela, "Button10_Click")
            janela.txtserial.Text = " 12345 "
            ' Button2 both closes the serial panel and, when it holds text, writes the trimmed
            ' serial to key.txt, leaving var_especial at 0.
            Assert.Equal({Expirado}, Mensagens(Sub() Clica(janela, "Button2_Click")))
            Assert.Equal("12345", File.ReadAllLines(Chave).Single())
            Assert.Equal(0, janela.var_especial)
            Assert.False(janela.Groupserial.Visible)

            ' With var_especial set to 1, Button10 no longer opens the serial panel.
            janela.var_especial = 1
            Clica(janela, "Button10_Click")
            Assert.False(janela.Groupserial.Visible)
        End Using
    End Sub

    <Theory>
    <InlineData("00-1A-2B-3C-4D-5E", "Serial Gerado: 135")>
    <InlineData("00:11:22:33:44:55", "Serial Gerado: 78563")>
    <InlineData("sem números", "Serial Gerado: 49")>
    <InlineData("", Nothing)>
    Public Sub GeradorDeSerialPelosDigitosDoMac(mac As String, esperado As String)
        Using janela = NovaJanela()
            ' X_Click opens an InputBox, and Mensagens types mac into it. The InputBox's title is
            ' recorded first, so the generated serial is the second entry; an empty mac yields
            ' only the InputBox.
            Dim vistas = Mensagens(Sub() Clica(janela, "X_Click"), texto:=mac)
            Assert.Equal(If(esperado Is Nothing, 1, 2), vistas.Count)
            If esperado IsNot Nothing Then Assert.Equal(esperado, vistas(1))
        End Using
    End Sub
End Class
