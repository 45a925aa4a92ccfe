' Wraps Jet OLE DB access to one Access database file: each helper takes an already open
' OleDbConnection, builds one SQL statement from table, field and WHERE text passed in as raw SQL,
' runs it, and reports success as a Boolean instead of throwing. Callers own the connection: they
' open it with DBOpen, pass it with one of the module's cmd/dr pairs to the record helpers, and
' close it with DBClose. Command and reader are ByRef so the caller keeps them, which RecordGet
' relies on to step through rows across calls. Other helpers compact the database, clear read-only
' attributes before deleting a folder tree, and cut Shift_JIS strings by byte position.
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports JRO
Imports ADODB

Module DBFunctionR

    '----------------------------------------------------------------------------------------------
    '  ---- Message ----
    '     MsgDB100 : データベースファイルが存在しません。
    '     MsgDB101 : データベースバージョンが異なるため更新を実行します。
    '     MsgDB201 : データベースをクローズ出来ませんでした。
    '     MsgDB200 : データベースを開けませんでした。
    '     MsgDB202 : データベースにアクセス出来ませんでした。
    '	＜レコードアクセス＞
    '     MsgRA210 : レコードカウントに失敗しました。
    '     MsgRA211 : レコードの挿入に失敗しました。
    '     MsgRA212 : レコードの更新に失敗しました。
    '     MsgRA213 : レコードの取得に失敗しました。
    '     MsgRA214 : レコードの削除に失敗しました。
    '	＜テーブルアクセス＞
    '     MsgTA300 : 見つからないテーブルです。
    '     MsgTA301 : 不正なフィールドです。
    '     MsgTA302 : テーブルロックの設定に失敗しました。
    '     MsgTA303 : テーブルロックの解除に失敗しました。
    '     MsgTA304 : テーブル初期化に失敗しました。
    ' その他 000
    '  ---------------
    '----------------------------------------------------------------------------------------------

    '２つのレコードセットを取得したい場合は、cmd,drのセットを複数用意しておく
    Public cmd1 As OleDbCommand
    ''' <summary>
    ''' A reader stays open on its connection until the caller closes it, and an OleDb connection
    ''' with an open reader cannot run another command, so a second query running at the same time
    ''' needs its own numbered set.
    ''' </summary>
    Public dr1 As OleDbDataReader
    Public cmd2 As OleDbCommand
    Public dr2 As OleDbDataReader
    Public cmd3 As OleDbCommand
    Public dr3 As OleDbDataReader
    Public cmd4 As OleDbCommand
    Public dr4 As OleDbDataReader
    Public cmd22 As OleDbCommand
    Public dr22 As OleDbDataReader

    Private MsgDB200 As String = "MsgDB200 データベースを開けませんでした。"
    Private MsgDB201 As String = "MsgDB201 データベースをクローズ出来ませんでした。"
    Private MsgDB202 As String = "MsgDB202 データベースにアクセス出来ませんでした。"

    '２個所以上でDBにアクセスする場合は、cn,cmd,drのセットを複数用意しておく
    Public cn1 As New OleDbConnection
    Public cn2 As New OleDbConnection
    Public cn3 As New OleDbConnection
    Public cn4 As New OleDbConnection
    Public cn22 As New OleDbConnection
    ''' <summary>
    ''' An ADODB connection kept apart from the OleDb ones, used by DummyOpen and DummyClose to hold
    ''' the file exclusively.
    ''' </summary>
    Public cn10 As New ADODB.Connection


    'DB Lock TimeOut
    '  必ずCloseすること
    Public Sub DummyOpen()
        ' Opens DBPath in exclusive share mode, so while it stays open other connections to the
        ' file are refused, DBOpen's retries included; if this open fails the whole process ends
        ' at once through End.
        cn10.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath
        cn10.Mode = ConnectModeEnum.adModeShareExclusive
        Try
            cn10.Open()
        Catch ex As Exception
            End
        End Try
    End Sub

    ''' <summary>
    ''' Releases the hold taken by DummyOpen; any close error, such as closing a connection that
    ''' never opened, is swallowed.
    ''' </summary>
    Public Sub DummyClose()
        Try
            cn10.Close()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Tries up to 50 times, 100 ms apart, so a file held by another user is waited on for about
    ''' five seconds before False is returned. The connection must be closed on entry, since setting
    ''' ConnectionString on an open OleDbConnection throws and every attempt would fail.
    ''' </summary>
    Public Function DBOpen(ByRef cn As OleDbConnection, ByVal DBName As String, ByVal Sno As String) As Boolean

        For i As Integer = 1 To 50
            Try
                cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBName
                cn.Open()
                Return True
            Catch ex As Exception
                Thread.Sleep(100)
            End Try
        Next
        Cursor.Current = Cursors.Default()
        Application.DoEvents()
        Return False

    End Function

    ''' <summary>
    ''' Returns False only if Close throws; the cursor is reset to the default and pending window
    ''' messages are processed before returning.
    ''' </summary>
    Public Function DBClose(ByRef cn As OleDbConnection, ByVal Sno As String) As Boolean

        Try
            cn.Close()
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Where is placed verbatim after WHERE, so literals must already be in Jet syntax; an empty
    ''' Where counts the whole table. With TableName tblPrintingData and Where a=1 this runs SELECT
    ''' COUNT(*) FROM tblPrintingData WHERE a=1.
    ''' </summary>
    Public Function RecordCountGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                                                                ByRef dr As OleDbDataReader, _
                                                                ByVal DBName As String, _
                                                                ByVal TableName As String, _
                                                                ByVal Where As String, _
                                                                ByRef RecordCount As Integer, _
                                                                ByVal Sno As String) As Boolean


        Dim S As String

        Try
            S = "SELECT COUNT(*) FROM "
            S = S & TableName
            If Where <> "" Then
                S = S & " WHERE " & Where
            End If
            cmd = New OleDbCommand(S, cn)
            ' ExecuteScalar returns an Object, converted to Integer on assignment.
            RecordCount = cmd.ExecuteScalar
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes every row but keeps the table, the same as RecordDelete with an empty Where.
    ''' </summary>
    Public Function TableInit(ByRef cn As OleDbConnection, _
                                             ByRef cmd As OleDbCommand, _
                                             ByRef dr As OleDbDataReader, _
                                             ByVal DBName As String, _
                                             ByVal TableName As String, _
                                             ByVal Sno As String) As Boolean

        Dim S As String

        Try
            S = "DELETE FROM " & TableName
            cmd = New OleDbCommand(S, cn)
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compacts the database at DBPath into a temporary file in the program's startup folder, then
    ''' copies that file back over the original.
    ''' </summary>
    Public Function CompactDB(ByVal Sno As String) As Boolean

        Dim jetEngine As New JetEngineClass()
        Dim oldPath As String
        Dim newPath As String
        Dim oldCnn As String
        Dim newCnn As String

        oldPath = DBPath
        newPath = Application.StartupPath & "\Temp_epmDatabase.mdb"
        oldCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database;Data Source=" & oldPath
        newCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database;Data Source=" & newPath

        Try
            ' A temporary file left by an earlier run is removed first, because CompactDatabase
            ' will not write to an existing destination; File.Delete does nothing when the file is
            ' absent.
            File.Delete(newPath)
            jetEngine.CompactDatabase(oldCnn, newCnn)
            ' The original is overwritten only after compaction succeeded, so a failure before
            ' this line leaves DBPath as it was.
            File.Copy(newPath, oldPath, True)
            File.Delete(newPath)
        Catch ex As Exception
        End Try

        ' Every exception above is swallowed, so True comes back whether or not the database was
        ' compacted.
        CompactDB = True

    End Function

    ''' <summary>
    ''' An empty Where deletes every row; a statement that matches no rows still returns True.
    ''' </summary>
    Public Function RecordDelete(ByRef cn As OleDbConnection, _
                                                ByRef cmd As OleDbCommand, _
                                                ByRef dr As OleDbDataReader, _
                                                ByVal DBName As String, _
                                                ByVal TableName As String, _
                                                ByVal Where As String, _
                                                ByVal Sno As String) As Boolean
        Try

            If Where <> "" Then
                cmd = New OleDbCommand("DELETE FROM " & TableName & " WHERE " & Where, cn)
            Else
                cmd = New OleDbCommand("DELETE FROM " & TableName, cn)
            End If
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    Public Function RecordInsert(ByRef cn As OleDbConnection, _
                                                ByRef cmd As OleDbCommand, _
                                                ByRef dr As OleDbDataReader, _
                                                ByVal DBName As String, _
                                                ByVal TableName As String, _
                                                ByVal Fields As String, _
                                                ByVal Values As String, _
                                                ByVal Sno As String) As Boolean

        Try
            ' With no Fields, Values must give one value per column in table order; otherwise it
            ' matches Fields one for one, as Fields a,b with Values 1,'x' gives INSERT INTO T
            ' (a,b) values(1,'x').
            If Fields = "" Then
                cmd = New OleDbCommand("INSERT INTO " & TableName & " values(" & Values & ")", cn)
            Else
                cmd = New OleDbCommand("INSERT INTO " & TableName & " (" & Fields & ") values(" & Values & ")", cn)
            End If
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With an empty Where, the table is emptied and refilled with the single row in Values, and
    ''' SetValues is ignored. If the insert fails, False is returned with the table as it was.
    ''' </summary>
    Public Function RecordUpdate(ByRef cn As OleDbConnection, _
                                                ByRef cmd As OleDbCommand, _
                                                ByRef dr As OleDbDataReader, _
                                                ByVal DBName As String, _
                                                ByVal TableName As String, _
                                                ByVal Where As String, _
                                                ByVal SetValues As String, _
                                                ByVal Values As String, _
                                                ByVal Sno As String) As Boolean

        ' Stays Nothing on the UPDATE path, so the catch rolls back only when a transaction was
        ' begun.
        Dim tr As OleDbTransaction = Nothing
        Try
            If Where = "" Then
                tr = cn.BeginTransaction()
                ' Both commands carry tr because OleDb will not run a command on a connection with
                ' a pending transaction unless the command is enlisted in it.
                cmd = New OleDbCommand("DELETE FROM " & TableName, cn, tr)
                cmd.ExecuteNonQuery()
                cmd = New OleDbCommand("INSERT INTO " & TableName & " values(" & Values & ")", cn, tr)
                cmd.ExecuteNonQuery()
                tr.Commit()
            Else
                ' With a Where, SetValues such as a=1, b='x' is applied to every matching row,
                ' Values is not used and no transaction is opened; zero matched rows still returns
                ' True.
                cmd = New OleDbCommand("UPDATE " & TableName & " SET " & SetValues & " WHERE " & Where, cn)
                cmd.ExecuteNonQuery()
            End If
            Return True
        Catch ex As Exception
            If tr IsNot Nothing Then tr.Rollback()
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' RecCnt is the caller's position: at 0 the query runs and the new reader is stored in dr, and
    ''' each call reads one row and adds 1, so the first call leaves RecCnt 1 with row 1 current and
    ''' the next leaves 2 with row 2 current.
    ''' </summary>
    Public Function RecordGet(ByRef cn As OleDbConnection, _
                                            ByRef cmd As OleDbCommand, _
                                            ByRef dr As OleDbDataReader, _
                                            ByVal DBName As String, _
                                            ByVal TableName As String, _
                                            ByVal Where As String, _
                                            ByRef RecCnt As Integer, _
                                            ByVal Sno As String) As Boolean

        Try
            If RecCnt = 0 Then
                If Where = "" Then
                    cmd = New OleDbCommand("SELECT * FROM " & TableName, cn)
                Else
                    cmd = New OleDbCommand("SELECT * FROM " & TableName & " WHERE " & Where, cn)
                End If
                dr = cmd.ExecuteReader
            End If

            ' The result of Read is not passed on, so True comes back even past the last row;
            ' callers bound the loop with a count such as RecordCountGet returns. The reader stays
            ' open on cn until the caller closes dr.
            dr.Read()
            RecCnt = RecCnt + 1
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sum of Field over the rows that match Where. No matching row gives a total of 0.
    ''' </summary>
    Public Function RecordSum(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                                                                ByRef dr As OleDbDataReader, _
                                                                ByVal DBName As String, _
                                                                ByVal TableName As String, _
                                                                ByVal Where As String, _
                                                                ByRef Total As Long, _
                                                                ByVal Field As String, _
                                                                ByVal Sno As String) As Boolean

        Dim S As String
        Dim Sum As Object

        Try
            S = "SELECT SUM(" & Field & ") FROM "
            S = S & TableName
            If Where <> "" Then
                S = S & " WHERE " & Where
            End If
            cmd = New OleDbCommand(S, cn)
            ' SUM over no rows yields DBNull rather than zero, which is why Total is set to 0
            ' before the check.
            Sum = cmd.ExecuteScalar
            Total = 0
            If Not IsDBNull(Sum) Then
                Total = Sum
            End If
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default()
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Count of the distinct values of Field over the rows that match Where.
    ''' </summary>
    Public Function RecordDistinctCountGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                                                                ByRef dr As OleDbDataReader, _
                                                                ByVal DBName As String, _
                                                                ByVal TableName As String, _
                                                                ByVal Where As String, _
                                                                ByVal Field As String, _
                                                                ByRef RecordCount As Integer, _
                                                                ByVal Sno As String) As Boolean

        ' The distinct query goes in place of TableName as a parenthesised derived table with an
        ' empty Where, so for Field f, table T and Where w this runs SELECT COUNT(*) FROM (SELECT
        ' DISTINCT f FROM T WHERE w).
        Return RecordCountGet(cn, cmd, dr, DBName, DistinctTable(TableName, Where, Field), "", RecordCount, Sno)

    End Function

    ''' <summary>
    ''' The distinct values of Field, one row a call, with RecCnt kept as RecordGet keeps it.
    ''' </summary>
    Public Function RecordDistinctGet(ByRef cn As OleDbConnection, _
                                            ByRef cmd As OleDbCommand, _
                                            ByRef dr As OleDbDataReader, _
                                            ByVal DBName As String, _
                                            ByVal TableName As String, _
                                            ByVal Where As String, _
                                            ByVal Field As String, _
                                            ByRef RecCnt As Integer, _
                                            ByVal Sno As String) As Boolean

        ' Uses the same derived table through RecordGet, giving SELECT * FROM (SELECT DISTINCT
        ' ...), so a single column of distinct values is read row by row.
        Return RecordGet(cn, cmd, dr, DBName, DistinctTable(TableName, Where, Field), "", RecCnt, Sno)

    End Function

    ''' <summary>
    ''' Builds the parenthesised subquery both distinct helpers use as a table name; an empty Where
    ''' leaves the WHERE clause out.
    ''' </summary>
    Private Function DistinctTable(ByVal TableName As String, ByVal Where As String, ByVal Field As String) As String
        If Where = "" Then
            Return "(SELECT DISTINCT " & Field & " FROM " & TableName & ")"
        End If
        Return "(SELECT DISTINCT " & Field & " FROM " & TableName & " WHERE " & Where & ")"
    End Function

    ''' <summary>
    ''' Deletes the folder with everything in it; a missing folder is ignored. Read-only attributes
    ''' are cleared first because a recursive delete fails on read-only entries.
    ''' </summary>
    Public Sub DeleteDirectory(ByVal dir As String)
        If Not System.IO.Directory.Exists(dir) Then
            Return
        End If

        Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(dir)

        RemoveReadonlyAttribute(di)

        di.Delete(True)
    End Sub

    Public Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)
        'ディレクトリに対する読み取り専用属性を解除
        If (dirInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
            ' Setting Normal clears every other attribute as well, such as hidden or system, not
            ' only read-only.
            dirInfo.Attributes = IO.FileAttributes.Normal
        End If

        '内部のファイルに対する読み取り専用属性を解除
        Dim fi As System.IO.FileInfo
        ' Only files directly in this folder are handled here; deeper files are reached by the
        ' recursive call below.
        For Each fi In dirInfo.GetFiles()
            If (fi.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                fi.Attributes = IO.FileAttributes.Normal
            End If
        Next

        '内部のディレクトリに対して再帰的に呼び出す
        Dim di As System.IO.DirectoryInfo
        For Each di In dirInfo.GetDirectories()
            RemoveReadonlyAttribute(di)
        Next
    End Sub

    '****************************************************************************
    '* 機能　　：文字バイト数にてMID関数を行う関数
    '*
    '* 返り値　：String[処理結果]
    '* 機能説明：文字バイト数にてMID関数を行う関数
    '****************************************************************************
    Public Function MidB(ByVal str As String, ByVal Start As Integer, Optional ByVal Length As Integer = Nothing) As String
        ' Start is a 1-based byte position and Length a byte count, both in Shift_JIS; an omitted
        ' Length arrives as 0 and means up to the end.
        Dim a_byData() As Byte
        Dim StringByte As String
        Dim len_dif As Integer

        If str = "" Then
            Return ""
        End If

        ' len_dif is the number of bytes from Start to the end: for ABCDE and Start 2 it is 5 - 2
        ' + 1 = 4, while a Start past the end gives 0 or less and an empty result.
        len_dif = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(str) - Start + 1
        If len_dif <= 0 Then
            Return ""
        End If

        'stringLengthIsNothing
        If 0 = Length OrElse len_dif < Length Then
            ' Clamps Length to the bytes left, so ABCDE with Start 4 and no Length copies 2 bytes
            ' and yields DE.
            Length = len_dif
        End If

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
        ReDim a_byData(Length - 1)
        ' Copies Length bytes from offset Start - 1, so ABCDE with Start 2 and Length 3 takes
        ' bytes 1 to 3 and decodes them to BCD.
        Array.Copy(enc.GetBytes(str), Start - 1, a_byData, 0, Length)
        StringByte = enc.GetString(a_byData)

        ' The result is re-encoded and measured from Start again; if its last character has code
        ' 0, or Length equals that measure minus 1, the last character is dropped. For BCD the
        ' measure is 3 - 2 + 1 = 2, neither test holds, and BCD is returned whole.
        len_dif = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(StringByte) - Start + 1
        If Asc(Right(StringByte, 1)) = 0 Then
            Return StringByte.Substring(0, StringByte.Length - 1)
        ElseIf Length = len_dif - 1 Then
            Return StringByte.Substring(0, StringByte.Length - 1)
        End If

        Return StringByte
    End Function


End Module
