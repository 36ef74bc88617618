Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' What the tests share: the window made as the program makes it, its private handlers called by name, and the
''' message boxes that a call opens answered and recorded.
''' </summary>
Module Janela
    ''' <summary>The message that every search meets: the program expired on 20/01/2025.</summary>
    Public Const Expirado As String = "Programa Expirado, verifique novas atualizações www.vertex.example/downloads"

    Public Function NovaJanela() As Referencias_Produtos
        ' As under Application.Run, asynchronous work reports back on the window's thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim app As New Global.welriza.My.MyApplication()
        Chama(app, "OnCreateMainForm")
        Return app.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(app)
    End Function

    ''' <summary>Makes dat.xdat beside the program from the schema and the sample rows.</summary>
    Public Function NovoBanco() As String
        Dim caminho = Path.Combine(Application.StartupPath, "dat.xdat")
        File.Delete(caminho)
        Using conexao As New SqliteConnection("Data Source=" & caminho)
            conexao.Open()
            Using comando As New SqliteCommand(File.ReadAllText("schema.sql") & File.ReadAllText("amostra.sql"), conexao)
                comando.ExecuteNonQuery()
            End Using
        End Using
        Return caminho
    End Function

    ''' <summary>A registered user's window shown, its Load run, the expiry message that Load meets answered.</summary>
    Public Function JanelaAberta() As Referencias_Produtos
        Registra()
        Dim janela = NovaJanela()
        Mensagens(Sub() janela.Show())
        Return janela
    End Function

    ''' <summary>key.txt beside the program, as a registration leaves it.</summary>
    Public Sub Registra()
        File.WriteAllText(Path.Combine(Application.StartupPath, "key.txt"), "Cliente" & vbLf)
    End Sub

    Public Function Chama(alvo As Object, metodo As String, ParamArray args() As Object) As Object
        Return alvo.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(alvo, args)
    End Function

    Public Function Campo(alvo As Object, nome As String) As Object
        Return alvo.GetType().GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(alvo)
    End Function

    ''' <summary>Lets the window's messages run until feito holds, for ten seconds at most.</summary>
    Public Sub Espera(feito As Func(Of Boolean))
        Dim limite = Now.AddSeconds(10)
        While Not feito() AndAlso Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Calls a control's handler as a click does: (sender, EventArgs.Empty).</summary>
    Public Sub Clica(janela As Referencias_Produtos, handler As String)
        Chama(janela, handler, janela, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs acao and answers each modal box that it opens (message box, InputBox, save dialog) with resposta, typing
    ''' texto into an InputBox; returns the message boxes' texts and the other boxes' titles.
    ''' </summary>
    Public Function Mensagens(acao As Action, Optional resposta As DialogResult = DialogResult.OK, Optional texto As String = "") As List(Of String)
        Dim vistas As New List(Of String)
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick,
            Sub()
                For Each caixa As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If caixa.Modal AndAlso caixa.Visible AndAlso caixa.DialogResult = DialogResult.None Then
                        Dim mensagem = caixa.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        vistas.Add(If(mensagem Is Nothing, caixa.Text, mensagem.GetValue(caixa)))
                        For Each entrada In caixa.Controls.OfType(Of TextBox)()
                            entrada.Text = texto
                        Next
                        ' A file dialog takes OK from its own button, which keeps the name chosen.
                        If resposta = DialogResult.OK AndAlso TypeOf caixa.AcceptButton Is Button Then
                            CType(caixa.AcceptButton, Button).PerformClick()
                        Else
                            caixa.DialogResult = resposta
                        End If
                    End If
                Next
            End Sub
        relogio.Start()
        Try
            acao()
        Finally
            relogio.Dispose()
        End Try
        Return vistas
    End Function
End Module
