Imports System.IO
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Net

Partial Public Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a numeric " and a.&lt;field&gt; ..." condition from text typed as "min-max", adding
    ''' the "a." prefix itself, so callers pass bare column names. "10-20" gives " and a.diam_int
    ''' &gt;= 10 and a.diam_int &lt;= 20". A single value, or a second part that is 0 or not
    ''' numeric, gives only the lower bound. A first part that is not numeric leaves that bound at
    ''' 0.
    ''' </summary>
    Private Function filtro_medida(ByVal campo_sql, ByVal texto_tela)
        On Error GoTo erro
        Dim minimo As Double = 0
        Dim maximo As Double = 0
        Dim array_parte
        Dim p_percorre As Integer = 0

        Dim filtro As String
        texto_tela = Replace(Trim(Replace(texto_tela, ".", ",")), " ", "")

        array_parte = Split(texto_tela, "-")

        For Each parte In array_parte

            If p_percorre = 0 And IsNumeric(parte) Then
                ' Assigning the part to a Double converts the text under the current culture. The
                ' value is turned back to text below, with commas replaced by dots for Jet.
                minimo = parte
            End If
            If p_percorre = 1 And IsNumeric(parte) Then
                maximo = parte
            End If

            p_percorre = p_percorre + 1

        Next
        filtro = ""
        If texto_tela <> "" Then
            If p_percorre = 0 Or maximo = 0 Then
                filtro = " and a." & campo_sql & " >= " & Replace(minimo, ",", ".") & " "
            Else
                filtro = " and a." & campo_sql & " >= " & Replace(minimo, ",", ".") & " and a." & campo_sql & " <= " & Replace(maximo, ",", ".") & "   "
            End If
        Else
            filtro = ""
        End If

        Return filtro

erro:
        MsgBox(Err.Number & " - " & Err.Description)

    End Function

    ''' <summary>
    ''' Every search goes through here. consulta_referencias runs only while today is not past a
    ''' fixed cutoff date; after that date each search only shows an expiry message. Today is
    ''' formatted as dd/MM/yyyy and parsed back, so the comparison is by whole day.
    ''' </summary>
    Private Sub CarregaDados()

        Dim diaa As String = Format(DateTime.Now, "dd/MM/yyyy")


        If CDate(diaa) > CDate("20/01/2025") Then
            MsgBox("Programa Expirado, verifique novas atualizações www.vertex.example/downloads")
        Else
            consulta_referencias()
        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the grid query. Text filters use "?" placeholders, which OleDb matches by
    ''' position, so valores_filtro must receive values in exactly the order the placeholders appear
    ''' in filtro_ref. The measure and date filters are inlined text with no placeholders.
    ''' </summary>
    Private Sub consulta_referencias()

        Dim filtro_data As String = ""
        filtro_data = Me.filtro_data("a.usu_datlib", Me.txtlanc.Text)

        Dim medidas As String = ""

        ' Each filter is prepended, so the conditions end up in reverse order of these lines; the
        ' AND conditions give the same result in any order.
        medidas = filtro_medida("diam_int", txtint.Text) & medidas
        medidas = filtro_medida("diam_ext", txtext.Text) & medidas
        medidas = filtro_medida("diam_ext2", txtext2.Text) & medidas
        medidas = filtro_medida("altura_h", txtalt.Text) & medidas
        medidas = filtro_medida("altura_h2", txtalt2.Text) & medidas


        Dim filtro_ref As String = ""
        Dim valores_filtro As New List(Of String)

        Dim referencia As String = txtref.Text
        ' Separators and spaces are removed before matching, so "AB-12.3" becomes "AB123" and
        ' matches as "%AB123%".
        referencia = Replace(Replace(Replace(Replace(Replace(referencia, ",", ""), ".", ""), "-", ""), "/", ""), " ", "")

        If (Trim(referencia) <> "") Then
            filtro_ref = " and ( (a.referencia1 like ?)  or (a.n_original2 like ?) or (a.referencia2 like ?) or (a.referencia3 like ?) or (a.referencia4 like ?) )  "
            ' Adds five copies, one for each "?" in the reference condition above.
            For n As Integer = 1 To 5
                valores_filtro.Add("%" & referencia & "%")
            Next
        End If

        If (Trim(txtarca.Text) <> "") Then
            filtro_ref = filtro_ref & " and (a.codpro like ?)    "
            valores_filtro.Add("%" & txtarca.Text & "%")
        End If

        If (Trim(txtmont.Text) <> "") Then
            filtro_ref = filtro_ref & " and (a.montadora like ?)    "
            valores_filtro.Add("%" & txtmont.Text & "%")
        End If

        If (Trim(txtaplica.Text) <> "") Then
            filtro_ref = filtro_ref & " and ((a.aplica like ?)  or  (a.usu_modelocat like ?))    "
            valores_filtro.Add("%" & txtaplica.Text & "%")
            valores_filtro.Add("%" & txtaplica.Text & "%")
        End If


        ' Rows are ordered by ordem, codpro and usu_ref1 by default; a search by measures alone
        ' sorts by the measures first.
        Dim ordem_consulta As String = " a.ordem, a.codpro, a.usu_ref1 "

        If (medidas <> "" And filtro_ref = "") Then
            ordem_consulta = " a.diam_int,  a.diam_ext,  a.diam_ext2 , a.altura_h, a.altura_h2, a.ordem, a.codpro, a.usu_ref1"
        End If

        Dim cn2 As New OleDbConnection

        ' Every search opens and closes its own connection to dat.xdat in the program folder.
        cn2.ConnectionString = "Provider=Microsoft.Jet.OleDb.4.0; Data Source=" & Application.StartupPath & "\dat.xdat;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cn2.Open()

        Dim colunas As String = "a.codpro as [Nº Arca], a.modelo as [Tipo],  a.linha as [Linha], a.usu_subgrupo as [Grupo], a.usu_ref1 as [Nº Ref Sabó], a.usu_ref2 as [Nº Ref Corteco], a.usu_ref3 as [Nº Ref DV1], a.usu_ref4 as [Nº Ref DV2],  a.montadora as [Montadora], a.N_ORIGINAL as [Nº Original], a.APLICA as  [Aplicação], a.usu_modelocat as [Modelo Apl], a.diam_int as [Ø Int], a.diam_ext as [Ø Ext], a.altura_h as [Altura], a.diam_ext2 as [Ø Ext2], a.altura_h2 as [Altura 2], a.usu_orient as [Estrias], a.usu_mp_curta as [Material]  , a.usu_datlib as [Lançamento]   , a.pk, a.clafis as [Ncm], a.CODBAR as [CodBar], a.pesbru as [Peso Kg] "

        ' The always-true "a.codpro=a.codpro" lets every filter start with " and ", whichever
        ' filters are present.
        Dim consulta As String = "SELECT " & colunas & " from referencias a where a.codpro=a.codpro  " & filtro_ref & medidas & filtro_data & " order by " & ordem_consulta & " "

        Try
            With Cmd
                .CommandType = CommandType.Text
                .CommandText = consulta
                .Connection = cn2
                .Parameters.Clear()
                For Each valor As String In valores_filtro
                    .Parameters.AddWithValue("?", valor)
                Next
            End With

            With Da
                .SelectCommand = Cmd


                ' Uses a new DataTable each time so the grid never mixes rows from an earlier
                ' search.
                Dt = New DataTable
                .Fill(Dt)
                gridref.DataSource = Dt

            End With
        Catch ex As Exception
            ' A failed query leaves the grid with its previous data and skips the column layout
            ' below.
            MsgBox(ex.Message)
            cn2.Close()
            Exit Sub
        End Try

        ' Clearing the parameters means the next query through the shared Cmd starts with none.
        Cmd.Cancel()
        Cmd.Parameters.Clear()
        cn2.Close()

        Me.TXTQTD.Text = "Registros Localizados: 0"

        Me.TXTQTD.Text = "Registros Localizados: " & gridref.RowCount.ToString


        ' Column indexes follow the order in colunas: 0 codpro, 6 and 7 usu_ref3 and usu_ref4, 12
        ' to 16 the measures, 17 to 19 orientation, material and launch date, 20 pk, and 23 gross
        ' weight. Changing colunas shifts all of these.
        gridref.Columns(0).Width = 60
        gridref.Columns(1).Width = 60
        gridref.Columns(2).Width = 90
        gridref.Columns(3).Width = 90
        gridref.Columns(4).Width = 90
        gridref.Columns(5).Width = 90


        ' var_especial, set by verifica_chave, ends up deciding only column 7, because column 6 is
        ' made visible below in either case.
        If var_especial = 1 Then
            gridref.Columns(6).Visible = True
            gridref.Columns(7).Visible = True
        Else
            gridref.Columns(6).Visible = False
            gridref.Columns(7).Visible = False
        End If

        gridref.Columns(6).Visible = True

        gridref.Columns(6).Width = 80
        gridref.Columns(7).Width = 80



        gridref.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridref.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridref.Columns(17).Width = 60
        gridref.Columns(18).Width = 70

        gridref.Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridref.Columns(19).Width = 90

        ' pk stays in the DataTable but is hidden from the user.
        gridref.Columns(20).Visible = False

        gridref.Columns(23).DefaultCellStyle.Format = "#0.0000"
        gridref.Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        For f As Integer = 12 To 16
            gridref.Columns(f).DefaultCellStyle.Format = "#0.00"
            gridref.Columns(f).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridref.Columns(f).Width = 50
        Next

    End Sub

    Private Sub Referencias_Produtos_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AutoSizeChanged

    End Sub

    Private Sub Referencias_Produtos_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ImeModeChanged

    End Sub

    ''' <summary>
    ''' Handlers are attached first so a download started later has them. The key check runs next,
    ''' then both version checks; the data-file check runs last and so decides tipo_atualiza when
    ''' both find a difference.
    ''' </summary>
    Private Sub Referencias_Produtos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo erro

        DefineTratamentoEventos()

        Me.Text = "Catálogo VERTEX    Conversão de Produtos / Referências   versão: " & My.Application.Info.Version.ToString

        nomemaq = Environment.MachineName


        ToolTip1.AutoPopDelay = 15000
        ToolTip1.InitialDelay = 300
        ToolTip1.ReshowDelay = 300
        ToolTip1.ShowAlways = False

        ToolTip1.IsBalloon = True

        ToolTip1.ToolTipTitle = "Medidas"

        ToolTip1.SetToolTip(Me.txtint, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")
        ToolTip1.SetToolTip(Me.txtext, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")
        ToolTip1.SetToolTip(Me.txtext2, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")
        ToolTip1.SetToolTip(Me.txtalt, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")
        ToolTip1.SetToolTip(Me.txtalt2, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")
        ToolTip1.SetToolTip(Me.GroupBox1, "Utilize traço '-' para indicar um intervalo" & vbLf & "Digite Apenas Números")

        verifica_chave()
        Application.DoEvents()

        ver_versao_txt()
        ver_versao_txt_banco()

        Exit Sub

erro:
        MsgBox(Err.Number & " - " & Err.Description)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.CarregaDados()
    End Sub


    ''' <summary>
    ''' Cancels a running download before End stops the whole process at once.
    ''' </summary>
    Private Sub Referencias_Produtos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If downloading.IsBusy Then
            cancela_download()
        End If
        End
    End Sub

    Private Sub txtref_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtref.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    ''' <summary>
    ''' Every keystroke reruns the full query through CarregaDados, and Enter in the KeyPress
    ''' handler reruns it too.
    ''' </summary>
    Private Sub txtref_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtref.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub gridref_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridref.CellContentClick

    End Sub

    ''' <summary>
    ''' Saves the typed serial as the only line of key.txt, since CreateText overwrites the file,
    ''' then reruns verifica_chave to unlock the form. A blank entry just hides the serial box, and
    ''' errors jump to erro and are ignored.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo erro

        If Trim(txtserial.Text) = "" Then
            Groupserial.Visible = False
        Else

            Dim arquivo As StreamWriter = File.CreateText(Application.StartupPath & "\key.txt")

            arquivo.WriteLine(Trim(txtserial.Text))

            arquivo.Close()

            verifica_chave()

        End If


        Exit Sub

erro:

    End Sub

    ''' <summary>
    ''' First tries to open the default mail program through a mailto link carrying the machine ID.
    ''' If that raises an error, count lets trata_erro jump once to erro, which asks for an email
    ''' address and sends the request through enviaMensagemEmail. A second error shows its number
    ''' and description.
    ''' </summary>
    Private Sub ButtonSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSerial.Click
        On Error GoTo trata_erro

        Dim count As Integer = 1
        Dim destinatario As String = "suporte@misaro.com.br"
        Dim assunto As String = "Solicitacao de serial para uso do sistema de catalogo - VERTEX"
        ' The machine ID is taken from ButtonSerial's caption, starting at the 34th character, up
        ' to 60 characters.
        Dim mensagem As String = "Vejo atráves desse email solicitar a utilização do software: Catalogo VERTEX - ID_da_Maquina:" & Trim(Mid(ButtonSerial.Text, 34, 60))

        mensagem = "mailto:" & destinatario & "?subject=" & assunto & "&body=" & mensagem

        System.Diagnostics.Process.Start(mensagem)

        Exit Sub

erro:

        Dim email As String
        email = InputBox("Digite seu Email para receber a Chave Serial")
        If email <> "" Then
            enviaMensagemEmail("smtp.misaro.com.br", email, "suporte", "suporte@misaro.com.br", "Solicitacao_de_serial", "ID_da_Maquina:" & Trim(Mid(ButtonSerial.Text, 34, 60)), "smtp.vertex.example")
            MsgBox("Enviado com sucesso, você receberá o serial em seu email!")
        End If

        Exit Sub

trata_erro:
        If count = 1 Then
            count = count + 1
            GoTo erro
        End If
        MsgBox(Err.Number & " - " & Err.Description)

    End Sub

    ''' <summary>
    ''' Turns a typed machine address into a serial. All digits are joined into n, then ((n + 7000)
    ''' / 1000) * 7 is rounded to a whole number and cut to five characters. Input "AB-12-34" gives
    ''' n = 1234, and (8234 / 1000) * 7 = 57.638 is shown as "58".
    ''' </summary>
    Private Sub X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X.Click
        Dim res As String
        res = Trim(InputBox("Digite o MAQ Adress da Maquina para gerar o serial"))

        If res <> "" Then
            Dim input As String = res
            Dim rgx As New Regex("[0-9]+")

            Dim result As String = ""
            For Each ocorrencia As Match In rgx.Matches(input)
                result += ocorrencia.Value

            Next

            ' Input with no digits leaves result empty, which becomes 0 and gives (7000 / 1000) *
            ' 7 = 49.
            If Not IsNumeric(result) Or result = "" Then result = 0

            MsgBox("Serial Gerado: " & Mid(Format(((CDbl(result) + CDbl(7000)) / 1000) * 7, "#0"), 1, 5))

        End If


    End Sub

    Private Sub txtint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtint.GotFocus

    End Sub

    Private Sub txtint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtint.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtint.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub txtmont_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmont.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtmont_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmont.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub txtaplica_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaplica.DoubleClick

    End Sub

    Private Sub txtaplica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtaplica.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtaplica_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtaplica.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub txtext_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtext.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtext.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub txtext2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtext2.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtext2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtext2.TextChanged
        Me.CarregaDados()
    End Sub


    Private Sub txtalt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtalt.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtalt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtalt.TextChanged
        Me.CarregaDados()
    End Sub


    Private Sub txtalt2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtalt2.KeyPress
        If e.KeyChar = Chr(13) Then Me.CarregaDados()
    End Sub

    Private Sub txtalt2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtalt2.TextChanged
        Me.CarregaDados()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        verifica_versao()
    End Sub


    ''' <summary>
    ''' tipo_atualiza picks the kind of update. "JAOK" ignores the click. "banco" locks the inputs
    ''' and starts the asynchronous data download, and DownloadTerminou unlocks them. Any other
    ''' value, including an empty one, checks the installer; if a new version is reported, it runs
    ''' the installer minimized and ends this program.
    ''' </summary>
    Private Sub lbversao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbversao.Click

        If tipo_atualiza = "JAOK" Then
            Exit Sub
        End If

        If tipo_atualiza = "banco" Then
            Application.DoEvents()
            Me.Refresh()
            lbversao.UseWaitCursor = True
            Me.GroupBox1.Enabled = False
            Me.txtarca.Enabled = False
            Me.txtref.Enabled = False
            Me.txtmont.Enabled = False
            Me.txtaplica.Enabled = False
            Me.txtlanc.Enabled = False
            Me.Button9.Enabled = False
            Me.lbversao.Enabled = False
            Me.GroupCarreg.Visible = True

            entra_para_download()


        Else


            ' The error handler is set only in this branch; the "banco" branch relies on the Try
            ' blocks inside entra_para_download.
            On Error GoTo erro

            Application.DoEvents()
            Me.Refresh()

            Application.DoEvents()
            lbversao.UseWaitCursor = True
            Me.Refresh()
            Application.DoEvents()
            Me.Refresh()

            Me.ProgressBar1.Maximum = 100
            Me.ProgressBar1.Value = 0

            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 20
            Me.Refresh()
            Application.DoEvents()

            GroupCarreg.Refresh()
            GroupCarreg.Visible = True

            If verifica_versao() = 0 Then
                Dim tempDir As String
                tempDir = System.IO.Path.GetTempPath
                ' Shell doesn't wait for the installer, and End then stops this program at once.
                Shell(tempDir & "instalador_welriza.exe", AppWinStyle.MinimizedFocus)
                End
            End If

            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 20

            lbversao.UseWaitCursor = False
            GroupCarreg.Visible = False

            Exit Sub

' Restores the cursor, hides the progress box and re-enables the inputs so the form stays usable
' after a failed check.
erro:
            MsgBox(Err.Number & " - " & Err.Description)

            lbversao.UseWaitCursor = False
            GroupCarreg.Visible = False
            Me.GroupBox1.Enabled = True
            Me.txtarca.Enabled = True
            Me.txtref.Enabled = True
            Me.txtmont.Enabled = True
            Me.txtaplica.Enabled = True
            Me.txtlanc.Enabled = True
            Me.Button9.Enabled = True
            Me.lbversao.Enabled = True


        End If


    End Sub

    Private Sub gridref_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridref.CellMouseDoubleClick

    End Sub

    Private Sub gridref_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridref.CellMouseDown

    End Sub

    Private Sub gridref_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridref.MouseDown

    End Sub
End Class
