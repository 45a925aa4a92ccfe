''' <summary>
''' The console's start and its four totals tabs, through its own controls and handlers.
''' </summary>
Public Class ConsoleTests

    ' January to March 2024 hold 5 + 3 pages of tanaka's on group 総務 (3 through its child
    ' printer) and 7 of suzuki's on 営業; the rows just after March and just before January, and
    ' the one a year earlier, lie outside that period.
    Friend Shared ReadOnly PrintLog()() As Object = {
        New Object() {1, 10, "PC01", 5, "2024-01-10 10:00:00"},
        New Object() {1, 11, "PC01", 3, "2024-03-31 23:59:59"},
        New Object() {2, 20, "PC02", 7, "2024-02-01 00:00:00"},
        New Object() {1, 10, "PC01", 100, "2024-04-01 00:00:00"},
        New Object() {1, 10, "PC02", 50, "2023-12-31 23:59:59"},
        New Object() {2, 20, "PC02", 11, "2023-02-15 12:00:00"}}

    ''' <summary>
    ''' Joins the first three cells of each of the first Count rows with "|", so a row reads as
    ''' name|group|pages.
    ''' </summary>
    Friend Shared Function Rows(ByVal Grid As DataGridView, ByVal Count As Integer) As String()
        Return Enumerable.Range(0, Count).Select(Function(r) String.Join("|", Enumerable.Range(0, 3).Select(Function(c) Grid.Item(c, r).Value))).ToArray()
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a fresh database and
    ''' the three-month period.
    ''' </summary>
    Public Sub New()
        MakeDatabase(PrintLog)
        ' Three months (CB1 index 2) up to March 2024; the yearly tabs start at January 2024.
        SavePeriod(2, 2024, 3, 2024, 1)
    End Sub

    <Fact>
    Public Sub StartLoadsUsersAndPrinters()
        OnUiThread(Sub()
                       StartConsole()
                       Assert.Equal(2, DataArea.UserCount)
                       ' The tables are 1-based, so index 2 is the second user, and index 0 of
                       ' ParentPrinterTable is skipped below.
                       Assert.Equal("suzuki", DataArea.UserTable(2).UserName)
                       Assert.Equal("鈴木", DataArea.UserTable(2).UserRealName)
                       Assert.Equal(3, DataArea.PrinterCount)
                       Assert.Equal(10, DataArea.PrinterTable(2).ParentPrinterID)
                       Assert.Equal(New String() {"総務", "営業"}, DataArea.ParentPrinterTable.Skip(1).Select(Function(p) p.CommonPrinterName).ToArray())
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowSavesThePeriodForTheNextStart()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       ' Index 5 is six months; btnYDwn then moves the end back a year, from March
                       ' 2024 to March 2023.
                       Console.CB1.SelectedIndex = 5
                       Console.btnYDwn.PerformClick()
                       Console.Close()
                   End Sub)
        ' Read straight from the registry once the window has closed, so this passes only if
        ' closing writes the period.
        Assert.Equal("5,2023,3,2022,10", String.Join(",", {"DispIndex", "DispToY", "DispToM", "DispFromY", "DispFromM"}.Select(Function(Name) RegAccess.GetReg(SettingKey, Name))))
    End Sub

    <Fact>
    Public Sub UserPrinterTabTotalsTheGroupsOverThePeriod()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.btnReRead.PerformClick()
                       ' Tanaka's 5 pages on PRN-A and 3 on its child PRN-A2 add up to 8 under 総務;
                       ' the April row of 100 and the December row of 50 lie outside January to
                       ' March.
                       Assert.Equal(New String() {"tanaka(田中)|総務|8", "suzuki(鈴木)|営業|7"}, Rows(Console.DGVUserPrinter, 2))
                       Assert.Equal(2, DataArea.UPcntFP)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ComputerPrinterTabTotalsPerComputerFromTheLog()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.Tab.SelectedIndex = 1
                       Console.btnReRead.PerformClick()
                       ' The order of computer rows is not asserted, so the rows are sorted before
                       ' they are compared.
                       Assert.Equal(New String() {"PC01|総務|8", "PC02|営業|7"}, Rows(Console.DGVComputerPrinter, 2).OrderBy(Function(r) r).ToArray())
                       Assert.Equal(2, DataArea.CPcntFP)
                   End Sub)
    End Sub

    <Fact>
    Public Sub UserTabComparesTwelveMonthsWithTheYearBefore()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.Tab.SelectedIndex = 2
                       ' Index 1 gives suzuki's months: February holds his 7 pages of 2024 beside
                       ' 11 of 2023, as the year starts at CalcM January 2024.
                       Console.cbKind.SelectedIndex = 1
                       Console.btnCalc.PerformClick()
                       Dim Months As String() = Rows(Console.DGVUser, 13)
                       Assert.Equal("   1月|0|0", Months(0))
                       Assert.Equal("   2月|7|11", Months(1))
                       ' The thirteenth row is the 累計 total of the twelve months.
                       Assert.Equal("  累計|7|11", Months(12))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ComputerTabLoadsNamesFirstThenCompares()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.Tab.SelectedIndex = 3
                       ' On this tab the first click of btnCalc loads the computer names and
                       ' reports it in a box titled epmConsolePremium; only then does the button
                       ' read 集計.
                       Assert.Equal("コンピュータ名取出し", Console.btnCalc.Text)
                       Dim Said As String = Nothing
                       WhenMsgBox(Sub(Box)
                                      Said = Box.Text
                                      Accept(Box)
                                  End Sub)
                       Console.btnCalc.PerformClick()
                       Assert.Equal("epmConsolePremium", Said)
                       Assert.Equal("集計", Console.btnCalc.Text)
                       ' PC02 also holds tanaka's 50 pages from December 2023, which fall in the
                       ' earlier year's December, so the earlier total is 11 + 50 = 61.
                       Console.cbKind.SelectedIndex = Console.cbKind.Items.IndexOf("PC02")
                       Console.btnCalc.PerformClick()
                       Dim Months As String() = Rows(Console.DGVComputer, 13)
                       Assert.Equal("   2月|7|11", Months(1))
                       Assert.Equal("  12月|0|50", Months(11))
                       Assert.Equal("  累計|7|61", Months(12))
                   End Sub)
    End Sub

End Class
