Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.IO
Imports System.Net
Imports System.Math
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the speed counters and progress bar so figures from an earlier attempt don't mix in.
    ''' It shows the ping result, which is a True/False value, and creates the one-second system
    ''' timer whose ticks reach AtualizaDownload through the handler added in
    ''' DefineTratamentoEventos. Then it starts the asynchronous download. A click on lbversao while
    ''' tipo_atualiza is "banco" leads here.
    ''' </summary>
    Public Sub entra_para_download()
        Try
            BytesAtuais = 0
            BytesAnteriores = 0
            velocidadeDownload = 0
            velocidadeMaxima = 0
            velocidadeMedia = 0
            contadorLoop = 0
            contadorByte = 0
            ProgressBar1.Maximum = 100
            ProgressBar1.Value = 0


            uriOrigem = New Uri("http://catalogo.example/catalogo/downloads/CATALOGO/dat2.xdat")

            lbdown.Text = "Ping Host: " & My.Computer.Network.Ping(uriOrigem.Host)

            ' The timer must exist before the download starts, because DownloadTerminou and
            ' cancela_download both stop it by this ID.
            timerID = SystemEvents.CreateTimer(1000)
            FazDownload()
            ' The start time is taken once the download is queued, and AtualizaDownload measures
            ' elapsed time from it.
            tempoInicio = Now.Ticks
            lbdown.Text = "Status: Atualizando, Aguarde..."

        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Download !", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the progress timer first so no later tick updates the labels, then asks the client to
    ''' cancel. The cancellation arrives in DownloadTerminou with e.Cancelled set, which shows
    ''' "Cancelado". FormClosed calls this while a download is still busy.
    ''' </summary>
    Public Sub cancela_download()
        Try
            ' An ID of zero means no timer is running, since the ID is reset to Nothing after each
            ' kill, so KillTimer is only called for a live timer.
            If timerID.ToInt32() > 0 Then
                SystemEvents.KillTimer(timerID)
                timerID = Nothing
            End If

            downloading.CancelAsync()

            lbdown.Text = "Ping Host: n/a"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Info!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before entra_para_download, and Load calls it first, otherwise progress, completion
    ''' and timer ticks reach no handler. Each call adds the three handlers again, so a second call
    ''' would make every event run its handler twice.
    ''' </summary>
    Public Sub DefineTratamentoEventos()

        Try
            AddHandler downloading.DownloadProgressChanged, AddressOf pegaDownloadEmProgresso
            AddHandler downloading.DownloadFileCompleted, AddressOf DownloadTerminou
            AddHandler SystemEvents.TimerElapsed, AddressOf AtualizaDownload
        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Info!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each one-second timer tick. Speed is the bytes received since the previous tick:
    ''' with BytesAnteriores at 200000 and BytesAtuais at 302400 it is 102400 bytes, shown as 100.00
    ''' KB/s.
    ''' </summary>
    Public Sub AtualizaDownload(ByVal sender As Object, ByVal e As TimerElapsedEventArgs)
        Try
            velocidadeDownload = CInt(BytesAtuais - BytesAnteriores)

            tempoDecorrido = TimeSpan.FromTicks(Now.Ticks - tempoInicio)
            ' Hours come from Int(TotalHours) rather than Hours, so a download past 24 hours keeps
            ' its full count: 26 h 5 min 3 s shows as "26:05:03".
            lbdecorrido.Text = "Tempo Decorrido : " & String.Format("{0:00}:{1:00}:{2:00}", Int(tempoDecorrido.TotalHours), tempoDecorrido.Minutes, tempoDecorrido.Seconds)

            If velocidadeDownload < 1 Then
                lbvelocidade.Text = "Velocidade : " & "< 1 KB/s"
            Else
                lbvelocidade.Text = "Velocidade : " & FormatNumber(velocidadeDownload / 1024, 2) & " KB/s"
            End If


            ' The average counts only ticks that saw progress, so stalled seconds don't pull it
            ' down; ticks of 100 KB and 50 KB give 75.00 KB/s.
            If velocidadeDownload >= 1 Then
                contadorLoop += 1
                contadorByte += velocidadeDownload
                velocidadeMedia = contadorByte / contadorLoop / 1024

                lbmedia.Text = "Média : " & FormatNumber((contadorByte / contadorLoop) / 1024, 2) & " KB/s"
            End If

            If velocidadeDownload > velocidadeMaxima Then
                velocidadeMaxima = velocidadeDownload
                lbmax.Text = "Máximo : " & FormatNumber(velocidadeMaxima / 1024, 2) & " KB/s"
            End If

            ' A speed of at least 1 means BytesAtuais is above zero, so the division below never
            ' divides by zero. Example: 20 s elapsed with 1000000 of 3000000 bytes gives 0.00002 s
            ' per byte, times 2000000 bytes left, which is 40 s, shown as "00:00:40".
            If velocidadeDownload >= 1 Then
                tempoRestanteMedia = tempoDecorrido.TotalSeconds / BytesAtuais
                tempoRestante = TimeSpan.FromSeconds(tempoRestanteMedia * (tamanhoDownload - BytesAtuais))
                lbrestante.Text = "Tempo Restante : " & String.Format("{0:00}:{1:00}:{2:00}", Int(tempoRestante.TotalHours), tempoRestante.Minutes, tempoRestante.Seconds)
            End If

            ' Stored only after all figures are computed, so the next tick measures just the bytes
            ' of that next second.
            BytesAnteriores = BytesAtuais
        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Info!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads to dat2.xdat beside the current dat.xdat, so the database in use stays intact
    ''' until DownloadTerminou swaps the files. NoCacheNoStore makes the client fetch the server
    ''' copy rather than a cached one.
    ''' </summary>
    Public Sub FazDownload()
        Try
            arquivoDestino = vcaminho & "dat2.xdat"
            downloading.CachePolicy = New System.Net.Cache.RequestCachePolicy(Net.Cache.RequestCacheLevel.NoCacheNoStore)
            downloading.DownloadFileAsync(uriOrigem, arquivoDestino)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Info!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Completion handler for the asynchronous download. Unexpected errors outside the file swap
    ''' are skipped through ferrodown with Resume Next. The cancel, success and failure paths all
    ''' end at fimdown, which kills the progress timer.
    ''' </summary>
    Public Sub DownloadTerminou(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        On Error GoTo ferrodown
        If e.Cancelled Then
            lbdown.Text = "Status: Cancelado."
        Else
            ' A failed download, or an old dat.xdat that can't be renamed, or a new one that can't take its name, ends
            ' in ferrotroca: the error is shown and nothing reports success. A missing old dat.xdat is not an error.
            On Error GoTo ferrotroca
            ' Rethrowing the stored download error sends a failed transfer to ferrotroca before
            ' any file is renamed.
            If e.Error IsNot Nothing Then Throw e.Error

            lbdown.Text = "Status: Concluído !"

            Dim dat As String
            ' The timestamp takes the form dd-MM-yyyy HH.mm.ss because "/" and ":" can't appear in
            ' file names, and the old database is kept as dat<stamp>.xdat.
            dat = Replace(Replace(Format(Date.Now, "dd/MM/yyyy HH:mm:ss"), "/", "-"), ":", ".")
            If File.Exists(vcaminho & "dat.xdat") Then My.Computer.FileSystem.RenameFile(vcaminho & "dat.xdat", "dat" & dat & ".xdat")
            ' RenameFile takes a bare new name, so the file stays in vcaminho. This must follow
            ' the rename above, because RenameFile fails when a file named dat.xdat already
            ' exists.
            My.Computer.FileSystem.RenameFile(vcaminho & "dat2.xdat", "dat.xdat")
            On Error GoTo ferrodown

            ' Re-enables the inputs that lbversao_Click disabled for the download. Setting "JAOK"
            ' makes later clicks on lbversao do nothing.
            lbversao.UseWaitCursor = False
            GroupCarreg.Visible = False
            GroupBox1.Enabled = True
            txtarca.Enabled = True
            txtref.Enabled = True
            txtmont.Enabled = True
            txtaplica.Enabled = True
            txtlanc.Enabled = True
            Button9.Enabled = True
            lbversao.Enabled = True
            lbversao.Text = "Você já está utilizando a versão mais nova"
            lbversao.ForeColor = Color.Green
            tipo_atualiza = "JAOK"

            MsgBox("Atualizado com sucesso", MsgBoxStyle.Information, "Catálogo Exemplo")
            ' Reloads the grid from the freshly swapped dat.xdat.
            CarregaDados()

        End If
fimdown:
        If timerID.ToInt32() > 0 Then
            SystemEvents.KillTimer(timerID)
            timerID = Nothing
        End If
        Exit Sub
ferrodown:
        Resume Next
ferrotroca:
        lbdown.Text = "Status: Falhou !"
        MsgBox(Err.Number & " - " & Err.Description)
        ' Continues at fimdown so the timer is still killed after a failure.
        Resume fimdown
    End Sub
    ''' <summary>
    ''' Copies the total and received byte counts into fields that AtualizaDownload reads on its own
    ''' tick, and updates the bar and size labels directly.
    ''' </summary>
    Public Sub pegaDownloadEmProgresso(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)

        Try
            ProgressBar1.Value = e.ProgressPercentage
            GroupCarreg.Text = "Progresso : " & e.ProgressPercentage.ToString & "%"

            tamanhoDownload = e.TotalBytesToReceive

            lbbaixado.Text = "Baixados : " & FormatNumber(e.BytesReceived / 1024, 2) & " KB"
            lbtamanho.Text = "Tamanho  : " & FormatNumber(e.TotalBytesToReceive / 1024, 2) & " KB"
            BytesAtuais = e.BytesReceived
        Catch ex As Exception
            MessageBox.Show(ex.Message, "  Info!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub



    ''' <summary>
    ''' Downloads the data file synchronously to dat.xdat2, with a 100000 ms connection timeout, no
    ''' progress UI and overwrite on. Any error is only shown as a message.
    ''' </summary>
    Public Sub baixa_arquivo_dados()
        Dim File_saida As String
        On Error GoTo ferro
        File_saida = vcaminho & "dat.xdat2"
        My.Computer.Network.DownloadFile("http://catalogo.example/catalogo/downloads/CATALOGO/dat.xdat", File_saida, "", "", False, 100000, True)


        Exit Sub
ferro:
        MsgBox(Err.Number & " - " & Err.Description)
    End Sub

    ''' <summary>
    ''' Builds an " and ..." date condition from text typed as "A-B". Dots become commas, spaces are
    ''' removed, the text is split at "-", and only parts that IsDate accepts are kept.
    ''' </summary>
    Private Function filtro_data(ByVal campo_sql, ByVal texto_tela)
        On Error GoTo ferro
        Dim p As Integer
        Dim data1, data2, s As String
        Dim valorLido As Object

        p = 0
        data1 = Nothing
        data2 = Nothing
        texto_tela = Replace(Trim(Replace(texto_tela, ".", ",")), " ", "")
        valorLido = Split(texto_tela, "-")
        ' p counts the parts, so only the first part can become data1 and only the second can
        ' become data2; any later parts are ignored.
        If texto_tela <> "" Then
            For Each i In valorLido
                If p = 0 And IsDate(i) Then data1 = i
                If p = 1 And IsDate(i) Then data2 = i
                p = p + 1
            Next
        End If

        s = ""

        If texto_tela <> "" Then
            ' One valid date gives a lower bound only and two give an inclusive range. A first
            ' part that is not a date gives an empty string, so the query is not filtered by date.
            If data2 = Nothing And IsDate(data1) Then
                ' CDate turns the part into a Date, which is joined back as text inside Jet's
                ' cdate('...'), so it appears in the current culture's date format.
                s = " and " & campo_sql & " >= cdate('" & CDate(data1) & "') "
            Else
                If IsDate(data2) And IsDate(data1) Then
                    s = " and " & campo_sql & " >= cdate('" & CDate(data1) & "') and " & campo_sql & " <= cdate('" & CDate(data2) & "')   "
                Else
                    s = ""
                End If
            End If
        Else
            s = ""
        End If

        Return s
ferro:
        MsgBox(Err.Number & " - " & Err.Description)


    End Function
    ''' <summary>
    ''' Compares the last write time of the local dat.xdat with the date text in versao_banco.txt on
    ''' the server. When the local file is older, lbversao asks for an update and tipo_atualiza
    ''' becomes "banco", so a click starts the data download. A host that doesn't answer the ping
    ''' skips the check, and any error jumps to sem and leaves the label unchanged.
    ''' </summary>
    Public Sub ver_versao_txt_banco()
        On Error GoTo sem
        Application.DoEvents()
        Refresh()

        If (My.Computer.Network.Ping("catalogo.example")) Then

            Dim www2 As New WebClient()
            www2.CachePolicy = New System.Net.Cache.RequestCachePolicy(Net.Cache.RequestCacheLevel.NoCacheNoStore)
            Dim versao2 As String = www2.DownloadString("http://catalogo.example/catalogo/downloads/CATALOGO/versao_banco.txt")
            Dim D As Date = System.IO.File.GetLastWriteTime(vcaminho & "dat.xdat")
            ' The local time is formatted and then parsed back with CDate so both sides are
            ' compared as Dates; the server text must be in a form CDate accepts.
            Dim versao_lca As String = format(d, "dd/MM/yyyy HH:mm:ss")
            If CDate(versao_lca) < CDate(Trim(versao2)) Then
                lbversao.Text = "Existe nova versão click aqui para Atualizar." & vbLf & "(""Problema na Atualização: Execute o APP como Administrador"")"
                lbversao.ForeColor = Color.Red
                tipo_atualiza = "banco"

            End If
        End If

        Exit Sub

sem:
    End Sub
    ''' <summary>
    ''' Runs the same check for the program itself. Any difference between the assembly version and
    ''' the trimmed text of versao.txt, not only a lower version, sets tipo_atualiza to "exe", so a
    ''' click on lbversao runs verifica_versao. Load calls this before ver_versao_txt_banco, so
    ''' "banco" wins when both differ.
    ''' </summary>
    Public Sub ver_versao_txt()

        On Error GoTo sem
        Application.DoEvents()
        Refresh()

        If (My.Computer.Network.Ping("catalogo.example")) Then

            Dim www2 As New WebClient()
            www2.CachePolicy = New System.Net.Cache.RequestCachePolicy(Net.Cache.RequestCacheLevel.NoCacheNoStore)
            Dim versao2 As String = www2.DownloadString("http://catalogo.example/catalogo/downloads/CATALOGO/versao.txt")


            If (My.Application.Info.Version.ToString() <> Trim(versao2)) Then
                lbversao.Text = "Existe nova versão click aqui." & vbLf & "(""Problema na Atualização: Execute o APP como Administrador"")"
                lbversao.ForeColor = Color.Red
                tipo_atualiza = "exe"

            End If
        End If

        Exit Sub

sem:
    End Sub
    ''' <summary>
    ''' Fits gridref to the form, leaving 50 pixels of width and 200 of height: a 1000 x 700 form
    ''' gives a 950 x 500 grid at (12, 133).
    ''' </summary>
    Sub REMONTA_TELA()
        Dim tamh As Integer
        tamh = Me.Size.Height
        With gridref

            .Name = "gridref"
            .Location = New Point(12, 133)
            .Size = New Size(Me.Size.Width - 50, tamh - 200)

        End With
    End Sub
    ''' <summary>
    ''' Sends the change summary by email with the key appended in italics, then runs cmd_up as
    ''' given against the local dat.xdat through the shared Cmd. An exception from sending
    ''' propagates before the database is opened.
    ''' </summary>
    Sub altera_linha(ByVal sql_tcat, ByVal resumo, ByVal cmd_up)
        enviaMensagemEmail("xxxx", "xxxxxxx", "xxxxxxxxxxxxx", "", "EXEMPLO REF - Solicitacao de Alteração", resumo & "<br><br><i>PK=" & sql_tcat & "</i>", "xxxxxxxxxxxxx")
        ProgressBar1.Value = ProgressBar1.Value + 10

        Dim CONN As OleDbConnection
        CONN = New OleDbConnection
        CONN.ConnectionString = "Provider=Microsoft.Jet.OleDb.4.0; Data Source=" & Application.StartupPath & "\dat.xdat" & ";Persist Security Info=False;Jet OLEDB:Database Password=DB_PASSWORD"
        CONN.Open()

        Try
            With Cmd
                .CommandType = CommandType.Text
                .CommandText = cmd_up
                .Connection = CONN

            End With
            With Da
                .SelectCommand = Cmd

                ' ExecuteNonQuery runs the text as an action command; assigning Cmd to
                ' Da.SelectCommand plays no part in that call.
                Cmd.ExecuteNonQuery()

            End With

        Catch er As Exception
            MsgBox(er.Message)
            ProgressBar1.Value = ProgressBar1.Value + 5
            GroupCarreg.Visible = False

        End Try
        ' This is reached after the Catch as well, so the connection is closed and the closing
        ' message shown in both cases. After a failure the bar gains 5 twice.
        CONN.Close()

        ProgressBar1.Value = ProgressBar1.Value + 5
        GroupCarreg.Visible = False
        MsgBox("A sugestão de Alteração foi enviado com sucesso!")

    End Sub
    ''' <summary>
    ''' Follows the same sequence as altera_linha, with cmd_del as the command that is run.
    ''' </summary>
    Sub excluir_linha(ByVal sql_tcat As String, ByVal resumo As String, ByVal cmd_del As String)
        enviaMensagemEmail("xxxxxxxxxxxx", "xxxxxxxx", "xxxxxx", "", "EXEMPLO REF - Solicitacao de Excluir", resumo & "<br><br><i>PK=" & sql_tcat & "</i>", "XXXXXXXXXXX")
        ProgressBar1.Value = ProgressBar1.Value + 10

        Dim CONN As OleDbConnection
        CONN = New OleDbConnection
        CONN.ConnectionString = "Provider=Microsoft.Jet.OleDb.4.0; Data Source=" & Application.StartupPath & "\dat.xdat" & ";Persist Security Info=False;Jet OLEDB:Database Password=DB_PASSWORD"
        CONN.Open()

        Try

            With Cmd
                .CommandType = CommandType.Text
                .CommandText = cmd_del
                .Connection = CONN
            End With
            With Da
                .SelectCommand = Cmd
                Cmd.ExecuteNonQuery()
            End With

        Catch er As Exception
            MsgBox(er.Message)
            ProgressBar1.Value = ProgressBar1.Value + 5
            GroupCarreg.Visible = False

        End Try
        CONN.Close()

        ProgressBar1.Value = ProgressBar1.Value + 5
        GroupCarreg.Visible = False
        MsgBox("A sugestão de Exclusão foi enviado com sucesso!")
    End Sub
    ''' <summary>
    ''' Downloads the installer to the temp folder and compares its ProductVersion with the running
    ''' assembly version. Returns 0 when the version differs, and then lbversao_Click runs the
    ''' installer and exits. It also returns 0 when no installer file exists. Returns 1 when the
    ''' versions match or every download failed.
    ''' </summary>
    Function verifica_versao()
        Dim opcao As Object
        Dim tentativa As Integer
        opcao = 0
        tentativa = 0
        ' tentativa counts failed attempts. The first error resumes at volta_erro with the public
        ' host, the second at volta_erro2 for one more try there, and the third ends in the
        ' message in tres_erros.
        On Error GoTo tres_erros
        Application.DoEvents()
        lbversao.UseWaitCursor = True
        Refresh()
        Application.DoEvents()
        Refresh()
        Dim tempo As String = System.IO.Path.GetTempPath()
        Dim www2 As New WebClient()
        www2.CachePolicy = New System.Net.Cache.RequestCachePolicy(Net.Cache.RequestCacheLevel.NoCacheNoStore)
        www2.DownloadFile("http://" & My.Settings.servidor_lan & "/catalogo/downloads/CATALOGO/instalador_welriza.exe", tempo & "instalador_welriza.exe")
        ' A successful download jumps past the retry code below, and naoerro in turn skips
        ' volta_erro2.
        GoTo naoerro
volta_erro:
        tentativa = 1
        www2.DownloadFile("http://catalogo.example/catalogo/downloads/CATALOGO/instalador_welriza.exe", tempo & "instalador_welriza.exe")

naoerro:
        GoTo naoerro2
volta_erro2:
        tentativa = 2
        www2.DownloadFile("http://catalogo.example/catalogo/downloads/CATALOGO/instalador_welriza.exe", tempo & "instalador_welriza.exe")

naoerro2:

        Dim fileName As String = tempo & "instalador_welriza.exe"
        If System.IO.File.Exists(fileName) Then

            Dim verarc As FileVersionInfo = FileVersionInfo.GetVersionInfo(fileName)

            If (Trim(verarc.ProductVersion) <> Trim(My.Application.Info.Version.ToString())) Then
                lbversao.Text = "Existe versão nova " & Trim(verarc.ProductVersion) & " click para atualizar"
                lbversao.ForeColor = Color.Red

            Else
                lbversao.Text = "Você já está utilizando a versão mais nova"
                lbversao.ForeColor = Color.Green


                Return (1)
            End If

        End If

        Return (opcao)
tres_erros:
        If tentativa = 0 Then Resume volta_erro
        If tentativa = 1 Then Resume volta_erro2
        opcao = 1
        MsgBox("Impossível Atualizar automaticamente, por favor visite o site www.catalogo.example na area de downloads e baixe a nova versão")
        Return (opcao)


    End Function

    ''' <summary>
    ''' Builds an HTML message with optional CC and BCC and sends it synchronously over SMTP on port
    ''' 587. Any failure in parsing an address or in sending propagates to the caller.
    ''' </summary>
    Public Shared Sub enviaMensagemEmail(ByVal from As String, ByVal recepient As String, ByVal bcc As String, ByVal cc As String, ByVal subject As String, ByVal body As String, ByVal servidorSMTP As String)

        Dim objEmail As New MailMessage()

        ' FROM: who will send the email 
        objEmail.From = New MailAddress(from)

        ' TO: who will receive the email 
        objEmail.To.Add(New MailAddress(recepient))

        ' BCC: Copy of the message to another e-mail address 
        If bcc IsNot Nothing And bcc <> String.Empty Then
            ' A null or empty address skips the copy rather than reaching MailAddress.
            objEmail.Bcc.Add(New MailAddress(bcc))
        End If

        ' CC: Copy of the message to another e-mail address 
        If cc IsNot Nothing And cc <> String.Empty Then
            objEmail.CC.Add(New MailAddress(cc))
        End If

        ' Subject of the email message 
        objEmail.Subject = subject

        objEmail.Body = body

        ' The message is sent in HTML format
        objEmail.IsBodyHtml = True

        objEmail.Priority = MailPriority.Normal

        ' Create Smtp Client that sends the email 
        Dim smtpclient As New SmtpClient()

        smtpclient.Credentials = New System.Net.NetworkCredential("XXXXXXXXXXXXXXX", "XXXXXXXXXX")
        smtpclient.Port = 587
        smtpclient.Host = "XXXXXXXXXXXX"

        smtpclient.Send(objEmail)

    End Sub

    ''' <summary>
    ''' Decides whether the catalogue can be used. All inputs are enabled first, then disabled again
    ''' with the serial form shown when key.txt is missing or its first line is blank. Otherwise
    ''' lines are read until an empty one or the end; the first whose first five characters match
    ''' Var_serial, or that equals the fixed master key text, sets var_especial to 1. Without a
    ''' match var_especial is 0. Both cases load the data, and fim resumes at the next statement
    ''' after any error.
    ''' </summary>
    Public Sub verifica_chave()
        On Error GoTo fim
        lbserial.Text = ""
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
        Groupserial.Visible = False
        Group_FORMULA.Location = New Point(212, 14)
        Dim File_saida As String = Application.StartupPath & "\key.txt"

        If System.IO.File.Exists(File_saida) Then
            Dim objFile As New StreamReader(File_saida)
            Dim ver As String = objFile.ReadLine()

            If Trim(ver.ToUpper) = "" Or ver = Nothing Then
                Label16.Enabled = False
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
                Button9.Enabled = False
                lbversao.Enabled = False
                Group_FORMULA.Visible = True
                var_especial = 0

                objFile.Close()

                txtnome.Focus()
                Exit Sub
            End If
            ' In Visual Basic a String compared with Nothing counts as empty, so the loop ends at
            ' the first empty line as well as at end of file.
            Do While ver <> Nothing

                Dim mm As String = Mid(txtmac.Text.ToUpper(), 5, 5)

                If Mid(ver.ToUpper(), 1, 5) = Trim(CStr(Var_serial)) Or ver.ToUpper() = "#CHAVEMESTRE" Then

                    var_especial = 1
                    CarregaDados()
                    Exit Sub
                End If
                ver = objFile.ReadLine()
            Loop

            objFile.Close()


        Else
            var_especial = 0
            Label16.Enabled = False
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
            Button9.Enabled = False
            lbversao.Enabled = False

            Group_FORMULA.Visible = True
            var_especial = 0


            txtnome.Focus()

            Exit Sub

        End If
        var_especial = 0
        CarregaDados()
        Exit Sub
fim:
        Resume Next
    End Sub

End Class
