' Stand-in for the Jet OLE DB provider (Mono's System.Data.OleDb cannot open a connection). It
' holds only the members PubModule calls and hands the work on to SQLite through
' Mono.Data.Sqlite: the Data Source of the connection string names the SQLite file.
Imports Mono.Data.Sqlite

Namespace OleDb
    Public Class OleDbConnection
        Friend ReadOnly Inner As New SqliteConnection
        Private _ConnectionString As String = ""

        Public Property ConnectionString() As String
            Get
                Return _ConnectionString
            End Get
            Set(ByVal value As String)
                _ConnectionString = value
                ' Only Data Source is kept; Provider and other keys are dropped, unlike the real
                ' OleDbConnection, which hands the whole string to its provider.
                Dim source As String = Text.RegularExpressions.Regex.Match(value, "Data Source=([^;]*)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
                Inner.ConnectionString = "Data Source=" & source.Replace("\", "/") & ";FailIfMissing=True"
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Inner As New SqliteCommand
        Private _Connection As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        Public Property Connection() As OleDbConnection
            Get
                Return _Connection
            End Get
            Set(ByVal value As OleDbConnection)
                _Connection = value
                ' Setting Nothing throws here, unlike the real OleDbCommand, which accepts a null
                ' connection.
                Inner.Connection = value.Inner
            End Set
        End Property

        Public Property CommandText() As String
            Get
                Return Inner.CommandText
            End Get
            Set(ByVal value As String)
                Inner.CommandText = value
            End Set
        End Property

        Public Property CommandType() As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(ByVal value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand() As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return New SqliteDataAdapter(SelectCommand.Inner).Fill(dataSet)
        End Function
    End Class
End Namespace
