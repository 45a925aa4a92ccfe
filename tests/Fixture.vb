Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a registry folder and a database of their own, the console's window as
''' the program makes it, and answers to the dialogs it opens.
''' </summary>
Friend Module Fixture

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "epmTests-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly DatabaseFile As String = Path.Combine(Folder, "epm.mdb")
    Friend Const SettingKey As String = "SOFTWARE\EcoPrintManagement\PremiumProgramSetting"

    Sub New()
        Directory.CreateDirectory(Folder)
        ' Mono keeps HKLM in this folder; set before the first registry call of the run.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Folder, "registry"))
    End Sub

    ''' <summary>
    ''' A new database from epmDatabase.sql, with two users, a printer group with a child printer, a
    ''' second group, and the given print rows (UserID, PrinterID, ComputerName, pages, time).
    ''' </summary>
    Friend Sub MakeDatabase(ByVal ParamArray Rows()() As Object)
        File.Delete(DatabaseFile)
        Using Db As New SqliteConnection("Data Source=" & DatabaseFile)
            Db.Open()
            Execute(Db, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "epmDatabase.sql")))
            Execute(Db, "INSERT INTO tblUserInfo VALUES (@p0, @p1, 1, @p2, 0, '')", 1, "tanaka", "田中")
            Execute(Db, "INSERT INTO tblUserInfo VALUES (@p0, @p1, 1, @p2, 0, '')", 2, "suzuki", "鈴木")
            Execute(Db, "INSERT INTO tblPrintingMachineInfo VALUES (@p0, @p1, @p2, 0, @p3)", 10, "PRN-A", 0, "総務")
            Execute(Db, "INSERT INTO tblPrintingMachineInfo VALUES (@p0, @p1, @p2, 0, @p3)", 11, "PRN-A2", 10, "総務2")
            Execute(Db, "INSERT INTO tblPrintingMachineInfo VALUES (@p0, @p1, @p2, 0, @p3)", 20, "PRN-B", 0, "営業")
            For Each Row As Object() In Rows
                Execute(Db, "INSERT INTO tblPrintingData VALUES (@p0, @p1, @p2, @p3, @p4)", Row)
            Next
        End Using
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement", "DatabasePath", DatabaseFile)
    End Sub

    Friend Function Query(ByVal Sql As String) As Object
        Using Db As New SqliteConnection("Data Source=" & DatabaseFile), Command As New SqliteCommand(Sql, Db)
            Db.Open()
            Return Command.ExecuteScalar()
        End Using
    End Function

    Private Sub Execute(ByVal Db As SqliteConnection, ByVal Sql As String, ByVal ParamArray Values() As Object)
        Using Command As New SqliteCommand(Sql, Db)
            For i As Integer = 0 To Values.Length - 1
                Command.Parameters.AddWithValue("@p" & i, Values(i))
            Next
            Command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs a test's steps on a thread of their own, where My.Forms starts with no forms, so the
    ''' console's window is made and loaded anew as the program makes it.
    ''' </summary>
    Friend Sub OnUiThread(ByVal Steps As Action)
        Dim Failure As Exception = Nothing
        Dim Ui As New Threading.Thread(Sub()
                                           Try
                                               Steps()
                                           Catch ex As Exception
                                               Failure = ex
                                           Finally
                                               For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                   Open.Dispose()
                                               Next
                                           End Try
                                       End Sub)
        Ui.SetApartmentState(Threading.ApartmentState.STA)
        Ui.Start()
        Ui.Join()
        If Failure IsNot Nothing Then
            Throw New Exception(Failure.Message, Failure)
        End If
    End Sub

    ''' <summary>
    ''' The console's main window, shown and loaded.
    ''' </summary>
    Friend Function StartConsole() As frmConsolePremium
        Dim Console As frmConsolePremium = epmConsolePremium.My.MyProject.Forms.frmConsolePremium
        Console.Show()
        Application.DoEvents()
        Return Console
    End Function

    ''' <summary>
    ''' Answers the next dialog that opens and fits Match, while a click runs its modal loop: Answer
    ''' gets the dialog and the text of its message, if it is a MsgBox.
    ''' </summary>
    Friend Sub WhenOpen(ByVal Match As Func(Of Form, Boolean), ByVal Answer As Action(Of Form))
        Dim Poll As New Timer With {.Interval = 100}
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Match(f))
                                  If Dialog IsNot Nothing Then
                                      Poll.Dispose()
                                      Answer(Dialog)
                                  End If
                              End Sub
        Poll.Start()
    End Sub

    Friend Sub WhenMsgBox(ByVal Answer As Action(Of Form))
        WhenOpen(Function(f) f.GetType().Name = "MessageBoxForm", Answer)
    End Sub

    ''' <summary>
    ''' The message of a MsgBox, which Mono's message box keeps to itself.
    ''' </summary>
    Friend Function Said(ByVal Box As Form) As String
        Return CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
    End Function

    Friend Sub Accept(ByVal Dialog As Form)
        Dialog.AcceptButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets the period through the settings the console restores at its start.
    ''' </summary>
    Friend Sub SavePeriod(ByVal DispIndex As Integer, ByVal DispToY As Integer, ByVal DispToM As Integer, ByVal CalcY As Integer, ByVal CalcM As Integer)
        RegAccess.SetReg(SettingKey, "DispIndex", DispIndex.ToString)
        RegAccess.SetReg(SettingKey, "DispToY", DispToY.ToString)
        RegAccess.SetReg(SettingKey, "DispToM", DispToM.ToString)
        RegAccess.SetReg(SettingKey, "CalcY", CalcY.ToString)
        RegAccess.SetReg(SettingKey, "CalcM", CalcM.ToString)
    End Sub

End Module
