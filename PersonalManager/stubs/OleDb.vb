' Stand-in for the Jet OLE DB provider, which exists only on Windows: the OleDb classes that the
' program calls, handing the work to SQLite through Mono.Data.Sqlite. The database file is the
' "Data Source" of the connection string.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Only Binary exists because Add(name, type, size) ignores the type and size anyway.
    ''' </summary>
    Friend Enum OleDbType
        Binary = 128
    End Enum

    Friend Class OleDbConnection
        Implements IDisposable

        ''' <summary>
        ''' Each OleDbConnection owns one SQLite connection; commands built by ToSqlite run on it,
        ''' and Dispose disposes it.
        ''' </summary>
        Friend ReadOnly Sqlite As New SqliteConnection
        Private strConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return strConnectionString
            End Get
            Set(ByVal value As String)
                ' Only Data Source survives into the SQLite string; Provider and any other key are
                ' dropped.
                strConnectionString = value
                ' Jet opens only a file that exists.
                Dim builder As New SqliteConnectionStringBuilder
                builder.DataSource = DataSource(value)
                ' Open then throws on a missing file instead of creating an empty database.
                builder.FailIfMissing = True
                Sqlite.ConnectionString = builder.ConnectionString
            End Set
        End Property

        ''' <summary>
        ''' The file named by "Data Source", quoted or not, with "\" read as the directory separator.
        ''' </summary>
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            ' DbConnectionStringBuilder strips the quotes, so Data Source="C:\x\pcmanage.mdb"
            ' gives C:\x\pcmanage.mdb, and under Unix the "\" separators become "/".
            Dim builder As New Common.DbConnectionStringBuilder
            builder.ConnectionString = connectionString
            Return CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            ' The command starts with no text; the caller sets CommandText before executing it.
            Return New OleDbCommand("", Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Friend Class OleDbParameter
        Public Value As Object
    End Class

    Friend Class OleDbParameterCollection
        Inherits Collections.Generic.List(Of OleDbParameter)

        ''' <summary>
        ''' The name is ignored; only the order of adding decides which placeholder a value binds
        ''' to.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter With {.Value = value}
            Add(parameter)
            Return parameter
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal dbType As OleDbType, ByVal size As Integer) As OleDbParameter
            ' The parameter starts with no value; until the caller sets Value it binds as SQL NULL
            ' through ToSqlite.
            Dim parameter As New OleDbParameter
            Add(parameter)
            Return parameter
        End Function
    End Class

    Friend Class OleDbCommand
        Implements IDisposable

        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' The command for SQLite. As in OLE DB, parameters bind by position: each "?" or "@name"
        ''' outside quotes takes the next parameter added.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As New Text.StringBuilder
            ' A Char of Nothing means no quote is open; inside quotes every character, "?" and "@"
            ' included, is copied unchanged until the same quote closes it.
            Dim chrQuote As Char = Nothing
            Dim i As Integer = 0
            Do While i < CommandText.Length
                Dim chr As Char = CommandText(i)
                If chrQuote <> Nothing Then
                    If chr = chrQuote Then chrQuote = Nothing
                ElseIf chr = "'"c OrElse chr = """"c Then
                    chrQuote = chr
                ElseIf chr = "?"c OrElse chr = "@"c Then
                    ' Skips the name after the marker so that "@ID" and a bare "?" both become one
                    ' "?"; "VALUES(@ID, 'a?b', ?)" turns into "VALUES(?, 'a?b', ?)".
                    Do While i + 1 < CommandText.Length AndAlso (Char.IsLetterOrDigit(CommandText(i + 1)) OrElse CommandText(i + 1) = "_"c)
                        i += 1
                    Loop
                    sql.Append("?")
                    i += 1
                    Continue Do
                End If
                sql.Append(chr)
                i += 1
            Loop
            ' The SQLite command runs on this command's connection, which the caller must already
            ' have opened.
            Dim command As New SqliteCommand(sql.ToString(), Connection.Sqlite)
            For Each parameter As OleDbParameter In Parameters
                ' A null value becomes DBNull, so an unset parameter stores NULL.
                command.Parameters.Add(New SqliteParameter With {.Value = If(parameter.Value, DBNull.Value)})
            Next
            Return command
        End Function

        Public Function ExecuteNonQuery() As Integer
            ' Each call builds a new SqliteCommand, so parameters added after an earlier run are
            ' bound too.
            Using command As SqliteCommand = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            ' Reading goes through the wrapped SQLite reader; Close on the wrapper closes it.
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        ''' <summary>
        ''' Nothing to release: every execution builds and owns its own SqliteCommand.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return reader(ordinal)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Function GetString(ByVal ordinal As Integer) As String
            Return reader.GetString(ordinal)
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly command As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            command = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            command = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            ' Fill converts the command anew, so parameters added before the call are bound, and
            ' rows land in the table named srcTable.
            Using adapter As New SqliteDataAdapter(command.ToSqlite())
                Return adapter.Fill(dataSet, srcTable)
            End Using
        End Function

        ''' <summary>
        ''' Disposing the adapter leaves the command's connection open; the caller still owns it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
