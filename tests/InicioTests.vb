''' <summary>
''' Checks the window's first state for a registered user. NovaJanela builds it maximized, and Show
''' runs Load, which opens only the expiry message. After that the title with its version, the
''' tooltips and the button and group texts are asserted. Descendentes walks the control tree depth
''' first, yielding each control before its children, so the Location and Text checks also reach
''' controls nested inside group boxes and panels. The window is not held in a Using block, so the
''' Try/Finally disposes it even when an assertion fails.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub JanelaAbreMaximizadaComVersaoTextosELugares()
        Registra()
        Dim janela = NovaJanela()
        Assert.Equal(FormWindowState.Maximized, janela.WindowState)
        Dim vistas = Mensagens(Sub() janela.Show())
        Try
            Assert.Equal("Catálogo VERTEX    Conversão de Produtos / Referências   versão: 1.0.0.0", janela.Text)
            Assert.Equal({Expirado}, vistas)
            Assert.Equal("Medidas", janela.ToolTip1.ToolTipTitle)
            Assert.StartsWith("Utilize traço '-'", janela.ToolTip1.GetToolTip(janela.txtalt2))
            Assert.Contains("dd/mm/aaaa", janela.ToolTip3.GetToolTip(janela.txtlanc))
            Assert.Equal("Pesquisar", janela.Button1.Text)
            Assert.Equal("Medidas (mm)", janela.GroupBox1.Text)
            Assert.Equal("Sugerir Exclusão", janela.ToolStripMenuItem1.Text)
            ' Every control has a place of its own; the panels that the code shows stay hidden.
            Dim controles = Descendentes(janela).Where(Function(c) c.Name <> "").ToList()
            Assert.All(controles, Sub(c) Assert.NotEqual(Point.Empty, c.Location))
            Assert.All(controles.Where(Function(c) TypeOf c Is Button OrElse TypeOf c Is GroupBox), Sub(c) Assert.NotEqual("", c.Text))
            Assert.False(janela.Groupserial.Visible Or janela.GroupBoxalter.Visible Or janela.GroupCarreg.Visible Or janela.groupimg.Visible)
        Finally
            janela.Dispose()
        End Try
    End Sub

    Private Iterator Function Descendentes(pai As Control) As IEnumerable(Of Control)
        For Each c As Control In pai.Controls
            Yield c
            For Each filho In Descendentes(c)
                Yield filho
            Next
        Next
    End Function
End Class
