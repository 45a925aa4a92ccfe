''' <summary>
''' The dialogs that the console's menus and RegCheck(True) open.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Each dialog test starts from the console tests' print rows and the three-month period ending
    ''' March 2024.
    ''' </summary>
    Public Sub New()
        MakeDatabase(ConsoleTests.PrintLog)
        SavePeriod(2, 2024, 3, 2024, 1)
    End Sub

    <Fact>
    Public Sub TimerSettingsOpenOnTheDefaultsThenComeBackAsStored()
        ' Two timer values are stored and the year is removed, so the dialog opens on all three
        ' defaults, 3, 2, 2, rather than keeping 22 and 5.
        RegAccess.SetReg(SettingKey, "RegTimerTime", "22")
        RegAccess.SetReg(SettingKey, "RegTimerDay", "5")
        RegAccess.DeleteReg(SettingKey, "RegTimerYear")
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Dim Shown As String = Nothing
                       ' Set up before the menu click, because the click blocks in the dialog's
                       ' modal loop until this answer closes it.
                       WhenOpen(Function(f) TypeOf f Is frmTimerSetting, Sub(f)
                                                                            Dim Setting As frmTimerSetting = CType(f, frmTimerSetting)
                                                                            Shown = Setting.nudTime.Value & "," & Setting.cbDay.SelectedIndex & "," & Setting.nudYear.Value
                                                                            Setting.nudTime.Value = 5
                                                                            Setting.cbDay.SelectedIndex = 0
                                                                            Setting.nudYear.Value = 4
                                                                            Setting.btnOK.PerformClick()
                                                                        End Sub)
                       Console.タイマプログラム設定TToolStripMenuItem.PerformClick()
                       Assert.Equal("3,2,2", Shown)
                       ' OK stores all three values; cbDay index 0 is the every-day choice.
                       Assert.Equal("5,0,4", RegAccess.GetReg(SettingKey, "RegTimerTime") & "," & RegAccess.GetReg(SettingKey, "RegTimerDay") & "," & RegAccess.GetReg(SettingKey, "RegTimerYear"))

                       ' Reopening shows what the first OK stored, and Cancel after changing the
                       ' hour leaves the stored 5 in place.
                       WhenOpen(Function(f) TypeOf f Is frmTimerSetting, Sub(f)
                                                                            Dim Setting As frmTimerSetting = CType(f, frmTimerSetting)
                                                                            Shown = Setting.nudTime.Value & "," & Setting.cbDay.SelectedIndex & "," & Setting.nudYear.Value
                                                                            Setting.nudTime.Value = 7
                                                                            Setting.btnCancel.PerformClick()
                                                                        End Sub)
                       Console.タイマプログラム設定TToolStripMenuItem.PerformClick()
                       Assert.Equal("5,0,4", Shown)
                       Assert.Equal("5", RegAccess.GetReg(SettingKey, "RegTimerTime"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordAndCancelRegisterNothing()
        OnUiThread(Sub()
                       Dim Message As String = Nothing
                       Dim StillOpen As Boolean
                       ' The answer runs inside frmPwd's modal loop, so it sets up a second
                       ' WhenMsgBox for the refusal message before clicking OK.
                       WhenOpen(Function(f) TypeOf f Is frmPwd, Sub(f)
                                                                    Dim Pwd As frmPwd = CType(f, frmPwd)
                                                                    Pwd.txtUserName.Text = "tanaka"
                                                                    ' The password splits into X1 "0000" and Y1 "0000",
                                                                    ' which PwdCheck refuses for tanaka.
                                                                    Pwd.txtPassword.Text = "00000000"
                                                                    WhenMsgBox(Sub(Box)
                                                                                   Message = Said(Box)
                                                                                   Accept(Box)
                                                                               End Sub)
                                                                    Pwd.btnOK.PerformClick()
                                                                    ' A refused password leaves the dialog open, so
                                                                    ' Cancel is still needed to close it.
                                                                    StillOpen = Pwd.Visible
                                                                    Pwd.btnCancel.PerformClick()
                                                                End Sub)
                       ' RegCheck(True) opens frmPwd, and the handlers above answer it.
                       RegCheck(True)
                       Assert.Equal("パスワードが違います。", Message)
                       Assert.True(StillOpen)
                       Assert.False(RegResult)
                       ' All three registration values read back as empty text, so nothing was
                       ' stored.
                       Assert.Equal("", RegAccess.GetReg(SettingKey, RegUserName) & RegAccess.GetReg(SettingKey, RegX1) & RegAccess.GetReg(SettingKey, RegY1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub PreviewShowsThePagesOfTheCalculatedTab()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.btnReRead.PerformClick()
                       Dim Pages As Integer = 0
                       ' Counts the pages the preview renders; two result rows fit on one page.
                       AddHandler Console.PrintDocument1.PrintPage, Sub() Pages += 1
                       ' Kept so the test can check that PreView puts back, on closing, the
                       ' controller it found.
                       Dim Printer As Printing.PrintController = Console.PrintDocument1.PrintController
                       Dim Document As Object = Nothing
                       WhenOpen(Function(f) TypeOf f Is PreView, Sub(f)
                                                                     Document = CType(f, PreView).Document
                                                                     ' Closing at once still leaves one rendered page, as
                                                                     ' the assertions below find.
                                                                     f.Close()
                                                                 End Sub)
                       Console.印刷プレビューPToolStripMenuItem.PerformClick()
                       Assert.Same(Console.PrintDocument1, Document)
                       Assert.Equal(1, Pages)
                       Assert.Same(Printer, Console.PrintDocument1.PrintController)
                       Assert.StartsWith("ユーザ別×プリンタ別", DataArea.PrintData)
                   End Sub)
    End Sub

    <Fact>
    Public Sub HelpAsksTheStandInForTheConsolesHelpFile()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       ' The help file is taken from the console assembly's folder, joined with a
                       ' backslash, and the call's arguments appear on standard error with command
                       ' 11.
                       Assert.Equal("WinHelpA: " & Path.GetDirectoryName(GetType(frmConsolePremium).Assembly.Location) & "\epmConsolePremium.HLP command 11", StandardError(Sub() Console.EpmConsokePremiumのヘルプCToolStripMenuItem.PerformClick()).Trim())
                   End Sub)
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTheAssemblysVersion()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Dim Shown As String = Nothing
                       WhenOpen(Function(f) TypeOf f Is frmVersion, Sub(f)
                                                                        Shown = CType(f, frmVersion).lblVersion.Text
                                                                        CType(f, frmVersion).btnOK.PerformClick()
                                                                    End Sub)
                       Console.バージョン情報ToolStripMenuItem.PerformClick()
                       ' The label must match the assembly's own version after the "Version "
                       ' prefix that frmVersion adds.
                       Assert.Equal("Version " & GetType(frmConsolePremium).Assembly.GetName().Version.ToString, Shown)
                   End Sub)
    End Sub

    ''' <summary>
    ''' libc's dup copies descriptor 2, standard error, so it can be put back afterwards.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' dup2 makes the second descriptor refer to the first one's file, closing whatever it held
    ''' before.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function

    ''' <summary>
    ''' What native code writes to standard error while Steps run.
    ''' </summary>
    Private Shared Function StandardError(ByVal Steps As Action) As String
        ' Native writes bypass Console.Error, so descriptor 2 itself is pointed at this file.
        Dim Capture As String = Path.Combine(Folder, "stderr.txt")
        Dim Saved As Integer = dup(2)
        Using Target As New FileStream(Capture, FileMode.Create)
            dup2(Target.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                Steps()
            Finally
                ' Restored in Finally, so a failing step does not leave standard error redirected
                ' for later tests.
                dup2(Saved, 2)
            End Try
        End Using
        ' Read only after the stream is closed and descriptor 2 points back at the saved one.
        Return File.ReadAllText(Capture)
    End Function

End Class
