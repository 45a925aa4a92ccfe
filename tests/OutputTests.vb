''' <summary>
''' Print, page setup and CSV from the console's file menu, on a calculated tab.
''' </summary>
Public Class OutputTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this saved period.
    ''' </summary>
    Public Sub New()
        SavePeriod(2, 2024, 3, 2024, 1)
    End Sub

    ''' <summary>
    ''' Tab 2 calculated over a log of 150 computers, one row each: several pages.
    ''' </summary>
    Private Shared Function CalculateLongTab() As frmConsolePremium
        MakeDatabase(Enumerable.Range(1, 150).Select(Function(i) New Object() {1, 10, "PC" & i.ToString("000"), i, "2024-02-01 10:00:00"}).ToArray())
        Dim Console As frmConsolePremium = StartConsole()
        ' Index 1 is the second tab, which the test calculates and prints.
        Console.Tab.SelectedIndex = 1
        Console.btnReRead.PerformClick()
        Return Console
    End Function

    ''' <summary>
    ''' Prints through the print menu and its dialog, counting the pages instead of sending them.
    ''' </summary>
    Private Shared Function PrintedPages(ByVal Console As frmConsolePremium) As Integer
        ' The preview controller draws each page into memory instead of sending it to a printer.
        ' GetPreviewPageInfo then returns one entry per page drawn.
        Dim Pages As New Printing.PreviewPrintController
        Console.PrintDocument1.PrintController = Pages
        ' The dialog handler is registered before the click, because the dialog opens inside the
        ' click.
        WhenOpen(Function(f) f.Text = "Print", AddressOf Accept)
        Console.印刷ToolStripMenuItem.PerformClick()
        Return Pages.GetPreviewPageInfo().Length
    End Function

    <Fact>
    Public Sub PrintPutsTheTabOnAsManyPagesAsItsRowsNeed()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = CalculateLongTab()
                       Assert.Equal(150, DataArea.CPcntFP)
                       ' In the default portrait layout, the 150 rows fill three pages.
                       Assert.Equal(3, PrintedPages(Console))
                       Assert.StartsWith("コンピュータ別×プリンタ別", DataArea.PrintData)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LandscapeFromPageSetupTurnsThePrintedArea()
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = CalculateLongTab()
                       WhenOpen(Function(f) f.Text = "Page Setup", Sub(f)
                                                                      ' The radio button's text can carry a mnemonic
                                                                      ' ampersand, so it is removed before the text is
                                                                      ' compared.
                                                                      Dim Landscape As RadioButton = AllControls(f).OfType(Of RadioButton).First(Function(r) r.Text.Replace("&", "") = "Landscape")
                                                                      Landscape.Checked = True
                                                                      Accept(f)
                                                                  End Sub)
                       Console.プリンタの設定ZToolStripMenuItem.PerformClick()
                       Assert.True(Console.PrintDocument1.DefaultPageSettings.Landscape)
                       ' The same 150 rows now take five pages, because a landscape page holds
                       ' fewer rows.
                       Assert.Equal(5, PrintedPages(Console))
                   End Sub)
    End Sub

    <Fact>
    Public Sub CsvReplacesTheConfirmedFileWithTheQuotedRowsUnderTheirHeader()
        MakeDatabase(ConsoleTests.PrintLog)
        Dim CsvFile As String = Path.Combine(Folder, "result.csv")
        File.WriteAllText(CsvFile, "前の行" & vbCrLf)
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Console.btnReRead.PerformClick()
                       WhenOpen(Function(f) f.Text = "名前を付けて保存", Sub(f)
                                                                      ' Only a plain ComboBox with no text is chosen, not
                                                                      ' a subclass of ComboBox. The dialog's file name box
                                                                      ' is typed into this way.
                                                                      AllControls(f).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = CsvFile
                                                                      ' The file is there already: the dialog asks to overwrite it.
                                                                      WhenMsgBox(AddressOf Accept)
                                                                      Accept(f)
                                                                  End Sub)
                       Console.CSV出力VToolStripMenuItem.PerformClick()
                   End Sub)
        ' The export writes a title, the period, a header and one quoted line per row, and ends
        ' with an empty line.
        Assert.Equal("ユーザ別×プリンタ別" & vbCrLf &
                     "集計期間,2024年,1月,2024年,3月" & vbCrLf &
                     "ユーザ名,プリンタ名,枚数" & vbCrLf &
                     """tanaka(田中)"",""総務"",""8""" & vbCrLf &
                     """suzuki(鈴木)"",""営業"",""7""" & vbCrLf & vbCrLf, File.ReadAllText(CsvFile))
    End Sub

    <Fact>
    Public Sub WithNothingCalculatedEachOutputSaysSo()
        MakeDatabase(ConsoleTests.PrintLog)
        OnUiThread(Sub()
                       Dim Console As frmConsolePremium = StartConsole()
                       Dim Answers As New List(Of String)
                       ' The menu items are print, print preview and CSV export, in that order.
                       ' Each is clicked with no tab calculated.
                       For Each Item As ToolStripMenuItem In {Console.印刷ToolStripMenuItem, Console.印刷プレビューPToolStripMenuItem, Console.CSV出力VToolStripMenuItem}
                           WhenOpen(Function(f) True, Sub(f)
                                                          ' A message box gives its message text. Any other
                                                          ' window gives its title, so an unexpected dialog
                                                          ' makes the assertion fail.
                                                          Answers.Add(If(f.GetType().Name = "MessageBoxForm", Said(f), f.Text))
                                                          f.Close()
                                                      End Sub)
                           Item.PerformClick()
                       Next
                       ' All three outputs must answer with the same message, and none may open
                       ' its dialog.
                       Assert.Equal(Enumerable.Repeat("データは表示されていません。", 3), Answers)
                   End Sub)
    End Sub

    Private Shared Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        ' The controls are walked depth first, each parent before its children. Controls nested
        ' inside panels are reached this way.
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

End Class
