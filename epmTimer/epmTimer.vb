' Runs as a single background process that wakes every ten minutes, rereads its schedule and the
' database path from the registry, and on the scheduled weekday and hour deletes rows of
' tblPrintingData older than the configured number of years, then compacts the database. Settings
' go into the module's public fields, and DBPath is also the path DBFunctionR compacts.
' YesterdayFLag limits the purge to one run per scheduled hour. A failed open, count, delete or
' close ends the whole process through End.
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.Win32

Module epmTimer

    ''' <summary>
    ''' Hour of day compared with Now.Hour, weekday number, and age in years for the purge, reloaded
    ''' from the registry on every pass.
    ''' </summary>
    Public TimerTime As Integer
    Public TimerDay As Integer
    Public TimerYear As Integer

    Public Const RegTimerTime As String = "RegTimerTime"       '時刻
    Public Const RegTimerDay As String = "RegTimerDay"         '曜日
    Public Const RegTimerYear As String = "RegTimerYear"       '期間
    Public Const RegKeyRoot As String = "SOFTWARE\EcoPrintManagement"
    Public Const RegKey As String = "SOFTWARE\EcoPrintManagement\PremiumProgramSetting"
    Public Const RegDBPath As String = "DatabasePath"

    ''' <summary>
    ''' Read from the registry on every pass; CompactDB and DummyOpen also use it, and an empty
    ''' value skips the purge.
    ''' </summary>
    Public DBPath As String

    ''' <summary>
    ''' UBound of the process list is 0 only when this is the sole process with its name, so a
    ''' second copy ends at once.
    ''' </summary>
    Public Sub main()

        Dim sql As String

        Dim RecordCount As Integer
        Dim cnt As Integer
        Dim YesterdayFLag As Boolean = False
        Dim sText As String
        Dim timerFlag As Boolean
        Dim dbDateTime As Date

        '重複起動不可
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If

        'Timer Start
        Do
            timerFlag = True

            'Registry Get
            sText = RegAccess.GetReg(RegKey, RegTimerTime)
            If sText <> "" Then
                TimerTime = Integer.Parse(sText)
            Else
                timerFlag = False
            End If

            sText = RegAccess.GetReg(RegKey, RegTimerDay)
            If sText <> "" Then
                TimerDay = Integer.Parse(sText)
            Else
                timerFlag = False
            End If

            sText = RegAccess.GetReg(RegKey, RegTimerYear)
            If sText <> "" Then
                TimerYear = Integer.Parse(sText)
            Else
                timerFlag = False
            End If

            'Default Value Set
            If timerFlag = False Then
                ' If any of the three values is missing, all three fall back to defaults, even
                ' those that were present: hour 3, weekday 2 (Monday) and 2 years.
                TimerTime = 3
                TimerDay = 2
                TimerYear = 2
            End If

            '指定年数以上前の日付データを取得
            dbDateTime = Now.AddYears(-TimerYear)
            ' The cutoff is written as a Jet #...# literal with the invariant culture so the
            ' separators stay / and : in any locale; with TimerYear 2 it selects rows stamped more
            ' than two years before now.
            sql = "dbDateTime < #" & dbDateTime.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"               'dbDateTime < #yyyy/mm/dd#

            '-----------------------------------------------------------------------------------------------------
            '　データベースのパスを取得
            '-----------------------------------------------------------------------------------------------------
            DBPath = RegAccess.GetReg(RegKeyRoot, RegDBPath)

            '定期間隔日
            If TimerDay = 0 Or TimerDay = (Now.DayOfWeek + 1) Then
                '定期時刻
                If Now.Hour = TimerTime Then
                    ' Reached only on the scheduled day (TimerDay 0 for every day, else DayOfWeek
                    ' + 1, so 1 is Sunday) during hour TimerTime; as the loop wakes every ten
                    ' minutes, the flag keeps the purge to the first wake of that hour.
                    If Not YesterdayFLag Then
                        If DBPath <> "" Then

                            'open
                            If Not (DBOpen(DBFunctionR.cn1, DBPath, "1")) Then End

                            '対象データ件数を取得
                            If Not DBFunctionR.RecordCountGet(cn1, DBFunctionR.cmd1, DBFunctionR.dr1, DBPath, "tblPrintingData", sql, RecordCount, "2") Then End

                            ' The same WHERE text picks the rows to count and to delete.
                            If RecordCount > 0 Then
                                'データの削除 tblPrintingData
                                If Not DBFunctionR.RecordDelete(cn1, DBFunctionR.cmd1, DBFunctionR.dr1, DBPath, "tblPrintingData", sql, "3") Then End
                                'テーブルサイズofオートナンバー対策
                                If Not DBFunctionR.RecordCountGet(cn1, DBFunctionR.cmd1, DBFunctionR.dr1, DBPath, "tblPrintingData", sql, RecordCount, "4") Then End
                                ' If rows still match after the delete, the same DELETE is issued
                                ' again once for each remaining row counted.
                                If RecordCount > 0 Then
                                    For cnt = 1 To RecordCount
                                        If Not DBFunctionR.RecordDelete(cn1, DBFunctionR.cmd1, DBFunctionR.dr1, DBPath, "tblPrintingData", sql, "5") Then End
                                    Next
                                End If

                                'DB最適化
                                DBFunctionR.CompactDB("6")
                            End If

                            'close
                            If Not (DBClose(DBFunctionR.cn1, "6")) Then End

                        End If

                        ' Set even when DBPath is empty, so nothing is retried within this hour.
                        YesterdayFLag = True
                    End If
                Else
                    ' Cleared in any other hour of a scheduled day, which arms the next run.
                    YesterdayFLag = False
                End If
            End If

            ' The loop has no exit; the process ends only through End.
            System.Threading.Thread.Sleep(600000) '10min sleep

        Loop

    End Sub

End Module
