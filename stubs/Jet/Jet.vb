' Stand-in for the Jet database engine, which can't be had here: its OLE DB provider
' (System.Data.OleDb), ADO (ADODB) and JRO, with only the members the programs call. Each hands on
' to SQLite through Mono.Data.Sqlite; the database file, whatever its name (.mdb), is an SQLite file.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Module Jet

    ' Jet's date literal, #y/m/d# or #m/d/y#, with or without a time.
    Private ReadOnly DateLiteral As New Regex("#(\d{1,4}/\d{1,2}/\d{1,4}(?: +\d{1,2}:\d{1,2}(?::\d{1,2})?(?: *[AP]M)?)?)#", RegexOptions.IgnoreCase)
    Private ReadOnly DateForms() As String = {"yyyy/M/d", "yyyy/M/d H:m", "yyyy/M/d H:m:s", "M/d/yyyy", "M/d/yyyy H:m", "M/d/yyyy H:m:s", "M/d/yyyy h:m tt", "M/d/yyyy h:m:s tt"}

    ''' <summary>
    ''' The Data Source part of a connection string, its backslashes turned into this machine's
    ''' separator. Parts without a value, such as "Jet OLEDB:Database", are passed over.
    ''' </summary>
    Friend Function DataSource(ByVal ConnectionString As String) As String
        For Each Part As String In ConnectionString.Split(";"c)
            Dim Pair() As String = Part.Split(New Char() {"="c}, 2)
            If Pair.Length = 2 AndAlso String.Equals(Pair(0).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                Return Pair(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Opens the file as Jet does: a missing file is an error, not a new database, and the file is
    ''' read at once, so a file that is no database or is held exclusively fails here.
    ''' </summary>
    Friend Function OpenFile(ByVal ConnectionString As String) As SqliteConnection
        Dim FileName As String = DataSource(ConnectionString)
        If Not File.Exists(FileName) Then
            Throw New FileNotFoundException("Could not find file '" & FileName & "'.", FileName)
        End If
        Dim Db As New SqliteConnection("Data Source=" & FileName & ";FailIfMissing=True")
        Db.Open()
        Try
            Using Check As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master", Db)
                Check.ExecuteScalar()
            End Using
        Catch
            Db.Close()
            Throw
        End Try
        Return Db
    End Function

    ''' <summary>
    ''' Rewrites Jet's date literals into text in the form in which dbDateTime is stored.
    ''' </summary>
    Friend Function SqlText(ByVal JetSql As String) As String
        Return DateLiteral.Replace(JetSql, Function(m) "'" & Date.ParseExact(m.Groups(1).Value, DateForms, CultureInfo.InvariantCulture, DateTimeStyles.AllowInnerWhite).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'")
    End Function

End Module

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend Db As SqliteConnection
        Friend ReadOnly Readers As New List(Of OleDbDataReader)

        Public Sub Open()
            Db = Jet.OpenFile(ConnectionString)
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Db.BeginTransaction())
        End Function

        ''' <summary>
        ''' Ends the readers left open on this connection, then the connection.
        ''' </summary>
        Public Sub Close()
            For Each Reader As OleDbDataReader In Readers
                Reader.Close()
            Next
            Readers.Clear()
            If Db IsNot Nothing Then
                Db.Close()
                Db = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Connection As OleDbConnection
        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Me.Connection = connection
            Command = New SqliteCommand(Jet.SqlText(cmdText), connection.Db)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
            Command.Transaction = transaction.Transaction
        End Sub

        Public Function ExecuteScalar() As Object
            Return Command.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim Reader As New OleDbDataReader(Command.ExecuteReader())
            Connection.Readers.Add(Reader)
            Return Reader
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Transaction As SqliteTransaction

        Friend Sub New(ByVal Transaction As SqliteTransaction)
            Me.Transaction = Transaction
        End Sub

        Public Sub Commit()
            Transaction.Commit()
        End Sub

        Public Sub Rollback()
            Transaction.Rollback()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return Reader.IsDBNull(ordinal)
        End Function

        Public Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(Reader.GetValue(ordinal))
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return Reader.GetString(ordinal)
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace

Namespace ADODB

    Public Enum ConnectModeEnum
        adModeShareExclusive = 12
    End Enum

    Public Class Connection
        Public Property ConnectionString As String = ""
        Public Property Mode As ConnectModeEnum
        Private Db As SqliteConnection

        ''' <summary>
        ''' In exclusive mode the file stays locked against every other connection until Close.
        ''' </summary>
        Public Sub Open()
            Db = Jet.OpenFile(ConnectionString)
            If Mode = ConnectModeEnum.adModeShareExclusive Then
                Using Lock As New SqliteCommand("PRAGMA locking_mode = EXCLUSIVE; BEGIN EXCLUSIVE; COMMIT", Db)
                    Lock.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            Db.Close()
            Db = Nothing
        End Sub
    End Class

End Namespace

Namespace JRO

    Public Class JetEngineClass
        ''' <summary>
        ''' Writes a compacted copy of the source database into the target file, which must not
        ''' exist yet.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Using Db As SqliteConnection = Jet.OpenFile(SourceConnection), Compact As New SqliteCommand("VACUUM INTO @Target", Db)
                Compact.Parameters.AddWithValue("@Target", Jet.DataSource(Destconnection))
                Compact.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
