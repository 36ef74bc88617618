' A Windows form whose fields hold download state (source URI, destination file, byte counts,
' timings), OleDb data access objects and a path under the application folder. CheckAddress probes
' whether a URL answers a web request.
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    Private tipo_atualiza As String = ""
    Private uriOrigem As Uri
    Private arquivoDestino As String
    Private downloading As New WebClient
    Private timerID As New IntPtr
    Private velocidadeDownload As Integer = 0
    Private velocidadeMaxima As Integer = 1
    Private velocidadeMedia As Integer = 2
    Private contadorLoop As Integer = 0
    Private contadorByte As Integer = 0

    Private BytesAtuais As Long
    Private BytesAnteriores As Long
    Private tamanhoDownload As Long = 0
    Private tempoInicio As Long
    Private tempoDecorrido As TimeSpan
    Private tempoRestante As TimeSpan
    Private tempoRestanteMedia As Double

    Public nomemaq As String
    Public nomegrupo As String
    Public Var_serial As Object
    Public var_especial As Integer = 0
    Dim Da As New OleDb.OleDbDataAdapter
    Dim Dt As DataTable
    Dim Cmd As New OleDb.OleDbCommand
    ''' <summary>
    ''' Ends with a backslash, so a file name can be appended directly.
    ''' </summary>
    Public vcaminho As String = Application.StartupPath & "\"

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Sub serial_antigo()

    End Sub
    ''' <summary>
    ''' Returns True only when GetResponse finishes without throwing. Any exception gives False,
    ''' including a malformed URL, a network failure or an HTTP error status that WebRequest raises
    ''' as WebException.
    ''' </summary>
    Public Function CheckAddress(ByVal URL As String) As Boolean
        Try
            Dim request As System.Net.WebRequest = _
                System.Net.WebRequest.Create(URL)
            Dim resp As System.Net.WebResponse = request.GetResponse()
            ' Closing at once releases the connection; the body is never read.
            resp.Close()
        Catch
            Return False
        End Try
        Return True
    End Function

End Class
