' Stand-in for JRO, the Jet Replication Objects COM library of Windows: compacts the database
' through SQLite's VACUUM INTO.
Imports System.Data.OleDb

Namespace Global.JRO

    Friend Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
    End Interface

    Friend Class JetEngineClass
        Implements JetEngine

        ''' <summary>
        ''' Writes the database of the first connection string, compacted, into the file of the
        ''' second, which must not exist yet.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String) Implements JetEngine.CompactDatabase
            Dim strDestination As String = OleDbConnection.DataSource(Destconnection)
            If IO.File.Exists(strDestination) Then Throw New IO.IOException("Database already exists: " & strDestination)
            Using cn As New OleDbConnection(SourceConnection)
                cn.Open()
                Dim cm As New OleDbCommand("VACUUM INTO ?", cn)
                cm.Parameters.AddWithValue("?", strDestination)
                cm.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
