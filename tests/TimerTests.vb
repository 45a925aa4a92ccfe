''' <summary>
''' epmTimer run as a user runs it, through the copy of mono named after it, on a database and a
''' registry folder of the test's own.
''' </summary>
Public Class TimerTests

    Private Shared ReadOnly ProgramFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "epmTimer", "bin", New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Parent.Name, "net48"))

    Private Shared Function StartTimer() As Process
        Dim Start As New ProcessStartInfo(Path.Combine(ProgramFolder, "epmTimer"), "epmTimer.exe") With {.WorkingDirectory = ProgramFolder, .UseShellExecute = False}
        Start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' A machine that writes dates day first.
        Start.EnvironmentVariables("LANG") = "en_GB.UTF-8"
        Return Process.Start(Start)
    End Function

    <Fact>
    Public Sub PurgesOldRowsAndCompactsInTheSetHour()
        ' Three hundred rows older than two years, to leave free pages for the compaction to drop,
        ' and two newer ones.
        Dim Log As New List(Of Object())
        For i As Integer = 1 To 300
            Log.Add(New Object() {1, 10, New String("x"c, 200), 1, Now.AddYears(-2).AddDays(-i).ToString("yyyy-MM-dd HH:mm:ss")})
        Next
        Log.Add(New Object() {1, 10, "PC01", 2, Now.AddYears(-2).AddHours(1).ToString("yyyy-MM-dd HH:mm:ss")})
        Log.Add(New Object() {2, 20, "PC02", 3, Now.ToString("yyyy-MM-dd HH:mm:ss")})
        MakeDatabase(Log.ToArray())
        Dim SizeBefore As Long = New FileInfo(DatabaseFile).Length
        RegAccess.SetReg(SettingKey, "RegTimerTime", Now.Hour.ToString)
        RegAccess.SetReg(SettingKey, "RegTimerDay", "0")
        RegAccess.SetReg(SettingKey, "RegTimerYear", "2")

        Dim Timer As Process = StartTimer()
        Try
            Dim Done As Boolean = False
            Dim Until As Date = Now.AddSeconds(60)
            While Not Done AndAlso Now < Until
                Threading.Thread.Sleep(500)
                Try
                    Done = CLng(Query("SELECT COUNT(*) FROM tblPrintingData")) = 2 AndAlso
                           CLng(Query("SELECT SUM(DocumentPages) FROM tblPrintingData")) = 5 AndAlso
                           New FileInfo(DatabaseFile).Length < SizeBefore AndAlso
                           Not File.Exists(Path.Combine(ProgramFolder, "Temp_epmDatabase.mdb"))
                Catch ex As Exception
                    ' The file is being written; read again.
                End Try
            End While
            Assert.True(Done, "the old rows are deleted, the newer kept and the file compacted")

            Dim Second As Process = StartTimer()
            Assert.True(Second.WaitForExit(30000), "a second copy ends by itself")
            Assert.False(Timer.HasExited)
        Finally
            Timer.Kill()
        End Try
    End Sub

End Class
