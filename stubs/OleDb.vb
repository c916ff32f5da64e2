' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono lacks: just the members the
' program calls, handing the work to Mono.Data.Sqlite. It takes the program's Jet SQL as written.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Friend Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            ' Only the Data Source key is read in this stub; Provider and every other key are
            ' ignored, unlike System.Data.OleDb, which rejects a string without a Provider.
            Dim path As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Connection = New SqliteConnection("Data Source=" & path.Replace("\", "/") & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Friend Value As Object

        ''' <summary>
        ''' The name is dropped in this stub, unlike System.Data.OleDb, which keeps it as
        ''' ParameterName.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Value = value
        End Sub
    End Class

    ' Jet binds the ? placeholders by position, whatever name a parameter has.
    Public Class OleDbParameterCollection
        Friend Items As New List(Of OleDbParameter)

        Public Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
            Items.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
    End Class

    Public Class OleDbCommand
        Private ReadOnly Sql As String
        Private ReadOnly Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Me.Sql = sql
            Me.Connection = connection
        End Sub

        ' Jet's "select top N ..." is SQLite's "select ... limit N", and Jet's len() is length().
        Private Function Command() As SqliteCommand
            Dim text As String = Regex.Replace(Sql, "\blen\(", "length(", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(text, "^\s*select\s+top\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then text = "select " & text.Substring(top.Length) & " limit " & top.Groups(1).Value
            Dim cmd As New SqliteCommand(text, Connection.Connection)
            For Each parameter In Parameters.Items
                cmd.Parameters.Add(New SqliteParameter() With {.Value = parameter.Value})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
