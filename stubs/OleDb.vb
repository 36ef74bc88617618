' Stand-in for the Jet OLE DB provider, which needs a Windows DLL. Compiled into the program where the real provider
' is absent, these classes take the place of System.Data's OleDb classes of the same names and hand each call on to
' SQLite (Mono.Data.Sqlite): the file that Data Source names is a SQLite database made from src/schema.sql. Only the
' members that the program calls are here.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Conexao As SqliteConnection

        ''' <summary>Opens the file named by Data Source; Jet's password has nothing to check in SQLite.</summary>
        Public Sub Open()
            SqliteFunction.RegisterFunction(GetType(FuncaoCDate))
            Dim arquivo As String = Regex.Match(ConnectionString, "Data Source=([^;]+)").Groups(1).Value
            Conexao = New SqliteConnection("Data Source=" & arquivo.Replace("\", "/") & ";FailIfMissing=True")
            Conexao.Open()
        End Sub

        Public Sub Close()
            Conexao.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandType As CommandType
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        ''' <summary>The same SQL on the SQLite connection, each ? bound by its position.</summary>
        Friend Function ParaSqlite() As SqliteCommand
            Dim comando As New SqliteCommand(CommandText, Connection.Conexao)
            For Each valor In Parameters
                comando.Parameters.Add(New SqliteParameter With {.Value = valor})
            Next
            Return comando
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using comando = ParaSqlite()
                Return comando.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Every command has run to its end before it returns, so no command is left to cancel.</summary>
        Public Sub Cancel()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        Public Sub AddWithValue(nome As String, valor As Object)
            Add(valor)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(tabela As DataTable) As Integer
            Using comando = SelectCommand.ParaSqlite(), adaptador As New SqliteDataAdapter(comando)
                Return adaptador.Fill(tabela)
            End Using
        End Function
    End Class

    ''' <summary>Jet's cdate(): the text of a date, in the culture's form, as the ISO text that SQLite compares.</summary>
    <SqliteFunction(Name:="cdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class FuncaoCDate
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            Dim data As Date = CDate(args(0))
            Return Format(data, If(data.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"))
        End Function
    End Class
End Namespace
