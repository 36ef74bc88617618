' Stand-in for Microsoft Excel, a host program that can't be had here: CreateObject("Excel.Application") finds it by
' its ProgId. It has only the members that the export (Button9_Click) calls: it holds the values written to the
' cells, clears them, and SaveAs writes them to the file named, a row a line and a tab between cells. The formatting
' calls are accepted and change nothing.
Imports System.IO
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ProgId("Excel.Application")>
Public Class ExcelAplicacao
    Public Property Visible As Object
    Public ReadOnly Property Workbooks As New ExcelPastas

    Public Sub Quit()
    End Sub
End Class

Public Class ExcelPastas
    Public Function Add() As ExcelPasta
        Return New ExcelPasta
    End Function
End Class

Public Class ExcelPasta
    Private ReadOnly planilha As New ExcelPlanilha

    Public Function Worksheets(indice As Object) As ExcelPlanilha
        Return planilha
    End Function

    ''' <summary>Closes the workbook; unsaved, its cells are dropped.</summary>
    Public Sub Close(Optional SaveChanges As Object = Nothing)
    End Sub

    Public Sub SaveAs(arquivo As Object, Optional FileFormat As Object = Nothing)
        Dim celulas = planilha.Valores
        Dim ultimaLinha = If(celulas.Count = 0, 0, celulas.Keys.Max(Function(c) c.Item1))
        Dim ultimaColuna = If(celulas.Count = 0, 0, celulas.Keys.Max(Function(c) c.Item2))
        Dim linhas As New List(Of String)
        For linha = 1 To ultimaLinha
            Dim valores As New List(Of String)
            For coluna = 1 To ultimaColuna
                Dim valor As Object = Nothing
                celulas.TryGetValue(Tuple.Create(linha, coluna), valor)
                valores.Add(Convert.ToString(valor))
            Next
            linhas.Add(String.Join(vbTab, valores))
        Next
        File.WriteAllLines(CStr(arquivo), linhas)
    End Sub
End Class

Public Class ExcelPlanilha
    Friend ReadOnly Valores As New Dictionary(Of Tuple(Of Integer, Integer), Object)

    ''' <summary>Cells(linha, coluna) is one cell, read or written; Cells alone is the whole sheet.</summary>
    Public Property Cells(Optional linha As Object = Nothing, Optional coluna As Object = Nothing) As Object
        Get
            If linha Is Nothing Then Return New ExcelFaixa(Me, 1, 1, Integer.MaxValue, Integer.MaxValue)
            Return New ExcelFaixa(Me, CInt(linha), CInt(coluna), CInt(linha), CInt(coluna))
        End Get
        Set(valor As Object)
            Valores(Tuple.Create(CInt(linha), CInt(coluna))) = valor
        End Set
    End Property

    Public Function Columns(coluna As Object) As ExcelFaixa
        Return New ExcelFaixa(Me, 1, CInt(coluna), Integer.MaxValue, CInt(coluna))
    End Function

    ''' <summary>Range("A1:F1"), Range("A:X") or Range("E5", "L9").</summary>
    Public Function Range(inicio As Object, Optional fim As Object = Nothing) As ExcelFaixa
        Dim partes = CStr(inicio).Split(":"c)
        Dim a = Celula(partes(0), 1), b = Celula(If(fim, partes.Last()), Integer.MaxValue)
        Return New ExcelFaixa(Me, a.Item1, a.Item2, b.Item1, b.Item2)
    End Function

    ''' <summary>"L9" as (row 9, column 12); a column alone ("X") takes the row given.</summary>
    Private Shared Function Celula(endereco As String, linhaDaColuna As Integer) As Tuple(Of Integer, Integer)
        Dim m = Regex.Match(endereco.ToUpper(), "^([A-Z]+)(\d*)$")
        Dim coluna = m.Groups(1).Value.Aggregate(0, Function(n, letra) n * 26 + Asc(letra) - 64)
        Return Tuple.Create(If(m.Groups(2).Value = "", linhaDaColuna, CInt(m.Groups(2).Value)), coluna)
    End Function
End Class

Public Class ExcelFaixa
    Private ReadOnly planilha As ExcelPlanilha
    Private ReadOnly linha1, coluna1, linha2, coluna2 As Integer

    Friend Sub New(planilha As ExcelPlanilha, linha1 As Integer, coluna1 As Integer, linha2 As Integer, coluna2 As Integer)
        Me.planilha = planilha
        Me.linha1 = linha1 : Me.coluna1 = coluna1 : Me.linha2 = linha2 : Me.coluna2 = coluna2
    End Sub

    Public Property NumberFormat As Object
    Public ReadOnly Property Font As New ExcelFormato
    Public ReadOnly Property Interior As New ExcelFormato
    Public ReadOnly Property Borders As New ExcelFormato

    Public ReadOnly Property Columns As ExcelFaixa
        Get
            Return Me
        End Get
    End Property

    Public Sub ClearContents()
        For Each celula In planilha.Valores.Keys.Where(Function(c) c.Item1 >= linha1 AndAlso c.Item1 <= linha2 AndAlso c.Item2 >= coluna1 AndAlso c.Item2 <= coluna2).ToList()
            planilha.Valores.Remove(celula)
        Next
    End Sub

    Public Sub Clear()
        ClearContents()
    End Sub

    Public Sub Merge()
    End Sub

    Public Sub AutoFit()
    End Sub
End Class

Public Class ExcelFormato
    Public Property Bold As Object
    Public Property Size As Object
    Public Property ColorIndex As Object
    Public Property LineStyle As Object
End Class
