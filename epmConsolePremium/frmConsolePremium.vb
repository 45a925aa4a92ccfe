''' <summary>
''' Reports printed page counts from a database of print records on four tabs: user by printer,
''' computer by printer, and twelve-month views for one user and for one computer. On load the form
''' restores its layout and reporting range from the registry, reads the user and printer tables
''' into the shared DataArea arrays and frames the month grids; on close it writes the same settings
''' back. The range and year/month buttons change DataArea values, which DateSQL and CalcDateSQL
''' turn into date filters. btnReRead_Click and btnCalc_Click then sum DocumentPages for each filter
''' into the grids. DispData tracks the tab last selected or computed, and the print, preview and
''' CSV commands rebuild DataArea.PrintData from that tab's grid before adding a header, so a
''' computation must run first.
''' </summary>
Public Class frmConsolePremium
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Character offset into DataArea.PrintData of the next character to print. It lasts across
    ''' PrintPage events, so each page resumes where the previous one stopped, and it returns to 0
    ''' after the last page.
    ''' </summary>
    Private PrintedChars As Integer

    ''' <summary>
    ''' Ends the whole process at once with the End statement.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' Button1 ends the process the same way the exit menu item does.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    ''' <summary>
    ''' Saves window position and size, the three column widths of both printer grids, and the range
    ''' and calculation settings. They go under the same registry value names that
    ''' frmConsolePremium_Load reads, so the next start reopens with this layout. Each value is
    ''' written as decimal text.
    ''' </summary>
    Private Sub frmConsolePremium_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Top", Me.Top.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Left", Me.Left.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Width", Me.Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Height", Me.Height.ToString)
        ' Column indexes 0 to 2 require both printer grids to have at least three columns,
        ' matching the cells btnReRead_Click fills.
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol0", Me.DGVUserPrinter.Columns(0).Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol1", Me.DGVUserPrinter.Columns(1).Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol2", Me.DGVUserPrinter.Columns(2).Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol0", Me.DGVComputerPrinter.Columns(0).Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol1", Me.DGVComputerPrinter.Columns(1).Width.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol2", Me.DGVComputerPrinter.Columns(2).Width.ToString)
        ' The range values saved here are read back in Load, but CB1Edit, which Load calls
        ' afterwards, recomputes DispFromY and DispFromM from DispTo and the index in every
        ' branch, so the stored From values are replaced on the next start.
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispIndex", DataArea.DispIndex.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispToY", DataArea.DispToY.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispToM", DataArea.DispToM.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispFromY", DataArea.DispFromY.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispFromM", DataArea.DispFromM.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "CalcY", DataArea.CalcY.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "CalcM", DataArea.CalcM.ToString)
    End Sub

    ''' <summary>
    ''' Copies the database file at DataArea.DBPathORG over DataArea.DBPath and stamps
    ''' DataArea.CopyTime, retrying until the copy succeeds. Returns True after a copy and False
    ''' only when the source file does not exist. Any exception during open, copy or close closes
    ''' the connection, waits one second and loops again, so a file that stays locked keeps this
    ''' call waiting.
    ''' </summary>
    Private Function DBCopy() As Boolean
        DBCopy = True
        While True
            Try
                If System.IO.File.Exists(DataArea.DBPathORG) Then
                    ' DBPath is set to a file in the startup folder, while the copy below writes
                    ' to DataArea.DBPath.
                    DBPath = System.Windows.Forms.Application.StartupPath & "\Temp_epmDatabase.mdb"
                    ' The source is opened on cn1 before the copy and closed after it; if either
                    ' call reports failure the process ends instead of retrying.
                    If Not DBOpen(cn1, DataArea.DBPathORG, "100") Then
                        End
                    End If
                    ' The True argument lets the copy overwrite an existing target file.
                    System.IO.File.Copy(DataArea.DBPathORG, DataArea.DBPath, True)
                    If Not DBClose(cn1, "101") Then
                        End
                    End If
                    ' TimeDiffCheck compares CopyTime plus DBIntvl minutes with the clock to
                    ' decide when to offer a fresh copy.
                    DataArea.CopyTime = Now
                Else
                    DBCopy = False
                End If
                ' Both the success path and the missing-file path leave here; only the Catch path
                ' repeats the loop.
                Exit Function
            Catch ex As System.Exception
                ' Closing cn1 here lets the next pass open it again; the result of this close is
                ' ignored.
                DBClose(cn1, "101")
                System.Threading.Thread.Sleep(1000)
            End Try
        End While
    End Function

    ''' <summary>
    ''' Startup order: refuse a second instance, check RegCheck, require a database path, restore
    ''' layout and range settings, then load the user and printer tables. The order matters because
    ''' DGVUserFrameMake reads CalcM, and the sum tables are sized from UserCount and PrinterCount,
    ''' which exist only after UserInfoget and PrinterInfoGet have run.
    ''' </summary>
    Private Sub frmConsolePremium_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Temp As String


        ' GetProcessesByName returns every running process with this executable's name, including
        ' this one. A single process gives an array whose UBound is 0; two instances give 1, and
        ' this copy ends.
        If UBound(Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If


        ' Startup stops when RegCheck returns False.
        If Not RegCheck(False) Then
            End
        End If

        'レジストリ取得
        DBPath = RegAccess.GetReg("SOFTWARE\EcoPrintManagement", "DatabasePath")
        ' An empty DatabasePath value means no database is configured, so a message is shown and
        ' the process ends.
        If DBPath = "" Then
            MsgBox("データベースが見つかりません。処理を終了します。", MsgBoxStyle.OkOnly, "epmConsolePremium")
            End
        End If

        ' P2 is placed exactly over P1; Tab_Selected shows only one of them at a time.
        P2.Top = P1.Top

        ' Each stored value is applied only when present, so on first run the designer sizes
        ' remain. Values are parsed as Int32.
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Top")
        If Temp <> "" Then
            Me.Top = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Left")
        If Temp <> "" Then
            Me.Left = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Width")
        If Temp <> "" Then
            Me.Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "Height")
        If Temp <> "" Then
            Me.Height = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol0")
        If Temp <> "" Then
            Me.DGVUserPrinter.Columns(0).Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol1")
        If Temp <> "" Then
            Me.DGVUserPrinter.Columns(1).Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVUserPrinterCol2")
        If Temp <> "" Then
            Me.DGVUserPrinter.Columns(2).Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol0")
        If Temp <> "" Then
            Me.DGVComputerPrinter.Columns(0).Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol1")
        If Temp <> "" Then
            Me.DGVComputerPrinter.Columns(1).Width = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DGVComputerPrinterCol2")
        If Temp <> "" Then
            Me.DGVComputerPrinter.Columns(2).Width = System.Int32.Parse(Temp)
        End If

        ' Defaults are index 0, the current month as both ends of the display range, and the
        ' current month as the calculation start. The registry values below override them one by
        ' one.
        DataArea.DispIndex = 0
        DataArea.DispToY = Now.Year
        DataArea.DispToM = Now.Month
        DataArea.DispFromY = DataArea.DispToY
        DataArea.DispFromM = DataArea.DispToM
        DataArea.CalcY = Now.Year
        DataArea.CalcM = Now.Month

        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispIndex")
        If Temp <> "" Then
            DataArea.DispIndex = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispToY")
        If Temp <> "" Then
            DataArea.DispToY = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispToM")
        If Temp <> "" Then
            DataArea.DispToM = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispFromY")
        If Temp <> "" Then
            DataArea.DispFromY = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "DispFromM")
        If Temp <> "" Then
            DataArea.DispFromM = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "CalcY")
        If Temp <> "" Then
            DataArea.CalcY = System.Int32.Parse(Temp)
        End If
        Temp = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "CalcM")
        If Temp <> "" Then
            DataArea.CalcM = System.Int32.Parse(Temp)
        End If
        ' Labels are filled from DataArea. Setting CB1.SelectedIndex may raise
        ' CB1_SelectedIndexChanged, and CB1Edit is also called directly so the From fields and
        ' labels are set even when the index did not change.
        Me.lbToY.Text = DataArea.DispToY.ToString
        Me.lbToM.Text = DataArea.DispToM.ToString
        Me.lblY.Text = DataArea.CalcY.ToString
        Me.lblM.Text = DataArea.CalcM.ToString
        Me.CB1.SelectedIndex = DataArea.DispIndex
        CB1Edit()

        ' Both grids are framed with the calculation month. ChozenUserNo and ChozenComputerNo at
        ' -1 mean nothing is selected, which btnCalc_Click rejects.
        DGVUserFrameMake()
        DataArea.ChozenUserNo = -1
        DGVComputerFrameMake()
        DataArea.ChozenComputerNo = -1
        ' UserInfoget and PrinterInfoGet fill the counts that size the two sum tables on the next
        ' lines.
        UserInfoget()
        PrinterInfoGet()
        ReDim PrintPaperSumTable(DataArea.UserCount, DataArea.PrinterCount)
        ReDim ParentPrintPaperSumTable(DataArea.UserCount, DataArea.ParentPrinterCount)
        ' The row counts start at zero, so DispEdit and CSVEdit return with no rows until
        ' btnReRead_Click or btnCalc_Click sets them.
        ComputerNameGetFlag = False
        DispData = 0
        UPcntFP = 0
        CPcntFP = 0
        UcntFP = 0
        CcntFP = 0
    End Sub

    ''' <summary>
    ''' Reads every row of tblUserInfo into DataArea.UserTable. The row count comes first from
    ''' RecordCountGet, so the loop knows how many RecordGet calls to make. Any database failure
    ''' ends the process.
    ''' </summary>
    Private Sub UserInfoget()
        Dim cntr1 As Integer

        If Not DBOpen(cn1, DataArea.DBPath, "1") Then
            End
        End If

        'ユーザテーブルのレコード数を取り出し
        If Not RecordCountGet(cn1, cmd1, dr1, DataArea.DBPath, "tblUserInfo", "", DataArea.UserCount, "2") Then
            End
        End If

        '全データ読込み
        If DataArea.UserCount >= 1 Then
            ' cntr2 is passed to RecordGet for each read and then used as the UserTable index;
            ' readers elsewhere index UserTable from 1 to UserCount.
            Dim cntr2 As Integer = 0

            For cntr1 = 1 To DataArea.UserCount

                If Not RecordGet(cn1, cmd1, dr1, DBPath, "tblUserInfo", "", cntr2, "3") Then
                    End
                End If

                ' Each field defaults to 0 or an empty string when its column is NULL. Columns are
                ' read by position 0 to 5, so the table's column order must match these
                ' assignments.
                DataArea.UserTableWk.UserID = 0
                If Not dr1.IsDBNull(0) Then
                    DataArea.UserTableWk.UserID = dr1.GetInt32(0)
                End If
                DataArea.UserTableWk.UserName = ""
                If Not dr1.IsDBNull(1) Then
                    DataArea.UserTableWk.UserName = dr1.GetString(1)
                End If
                DataArea.UserTableWk.SectionID = 0
                If Not dr1.IsDBNull(2) Then
                    DataArea.UserTableWk.SectionID = dr1.GetInt32(2)
                End If
                DataArea.UserTableWk.UserRealName = ""
                If Not dr1.IsDBNull(3) Then
                    DataArea.UserTableWk.UserRealName = dr1.GetString(3)
                End If
                DataArea.UserTableWk.TergetLevelID = 0
                If Not dr1.IsDBNull(4) Then
                    DataArea.UserTableWk.TergetLevelID = dr1.GetInt32(4)
                End If
                DataArea.UserTableWk.TargetLevelName = ""
                If Not dr1.IsDBNull(5) Then
                    DataArea.UserTableWk.TargetLevelName = dr1.GetString(5)
                End If
                ' Index 1 creates the array fresh, discarding any earlier load; later indexes grow
                ' it with ReDim Preserve one element at a time.
                If cntr2 = 1 Then
                    ReDim DataArea.UserTable(cntr2)
                Else
                    ReDim Preserve DataArea.UserTable(cntr2)
                End If
                DataArea.UserTable(cntr2) = DataArea.UserTableWk
            Next
        End If

        If Not DBClose(cn1, "4") Then
            End
        End If

    End Sub


    ''' <summary>
    ''' Reads tblPrintingMachineInfo into DataArea.PrinterTable and also copies each printer whose
    ''' ParentPrinterID is 0 into ParentPrinterTable, which therefore holds only top-level printers.
    ''' Both counts are reset to 0 first and set only after a full read, so an empty table leaves
    ''' both at 0.
    ''' </summary>
    Private Sub PrinterInfoGet()
        Dim PrinterCountWk As Integer
        Dim cntr1 As Integer
        Dim cntr2 As Integer
        ' cntr3 counts top-level printers. As a local it starts at 0 on each call, so
        ' ParentPrinterTable is rebuilt from its first element.
        Dim cntr3 As Integer

        DataArea.PrinterCount = 0
        DataArea.ParentPrinterCount = 0

        If Not DBOpen(cn1, DataArea.DBPath, "11") Then
            End
        End If
        'プリンタテーブルのレコード数を取り出し
        If Not RecordCountGet(cn1, cmd1, dr1, DBPath, "tblPrintingMachineInfo", "", PrinterCountWk, "12") Then
            End
        End If

        '全データ読込み
        If PrinterCountWk >= 1 Then
            For cntr1 = 1 To PrinterCountWk
                ' This uses the same positional read as UserInfoget: columns 0 to 4 fill ID, name,
                ' parent ID, group ID and common name in that order.
                If Not RecordGet(cn1, cmd1, dr1, DBPath, "tblPrintingMachineInfo", "", cntr2, "13") Then
                    End
                End If
                DataArea.PrinterTableWk.PrinterID = 0
                If Not dr1.IsDBNull(0) Then
                    DataArea.PrinterTableWk.PrinterID = dr1.GetInt32(0)
                End If
                DataArea.PrinterTableWk.PrinterName = ""
                If Not dr1.IsDBNull(1) Then
                    DataArea.PrinterTableWk.PrinterName = dr1.GetString(1)
                End If
                DataArea.PrinterTableWk.ParentPrinterID = 0
                If Not dr1.IsDBNull(2) Then
                    DataArea.PrinterTableWk.ParentPrinterID = dr1.GetInt32(2)
                End If
                DataArea.PrinterTableWk.GroupPrinterID = 0
                If Not dr1.IsDBNull(3) Then
                    DataArea.PrinterTableWk.GroupPrinterID = dr1.GetInt32(3)
                End If
                DataArea.PrinterTableWk.CommonPrinterName = ""
                If Not dr1.IsDBNull(4) Then
                    DataArea.PrinterTableWk.CommonPrinterName = dr1.GetString(4)
                End If

                If cntr2 = 1 Then
                    ReDim DataArea.PrinterTable(cntr2)
                Else
                    ReDim Preserve DataArea.PrinterTable(cntr2)
                End If
                DataArea.PrinterTable(cntr2) = DataArea.PrinterTableWk
                ' A parent ID of 0 marks a top-level printer. btnReRead_Click later adds each
                ' child's pages to the top-level entry whose PrinterID equals that child's
                ' ParentPrinterID.
                If DataArea.PrinterTableWk.ParentPrinterID = 0 Then
                    cntr3 = cntr3 + 1
                    If cntr3 = 1 Then
                        ReDim DataArea.ParentPrinterTable(cntr3)
                    Else
                        ReDim Preserve DataArea.ParentPrinterTable(cntr3)
                    End If
                    DataArea.ParentPrinterTable(cntr3) = DataArea.PrinterTableWk
                End If
            Next
            ' PrinterCount is the last index reached through cntr2, the same value the array was
            ' sized to.
            DataArea.PrinterCount = cntr2
            DataArea.ParentPrinterCount = cntr3
        End If

        If Not DBClose(cn1, "14") Then
            End
        End If

    End Sub
    ''' <summary>
    ''' Sets 13 rows: rows 0 to 11 label twelve months starting at CalcM, and row 12 the total. For
    ''' CalcM 4 the labels run 4 to 12, then 1 to 3, because any month above 12 wraps by subtracting
    ''' 12. The count columns keep their earlier values until btnCalc_Click overwrites them.
    ''' </summary>
    Private Sub DGVUserFrameMake()
        Dim cntr1 As Integer
        Dim wk As Integer

        With DGVUser
            .RowCount = 13

            For cntr1 = 0 To 11
                wk = DataArea.CalcM + cntr1
                If wk > 12 Then
                    wk = wk - 12
                End If
                .Item(0, cntr1).Value = wk.ToString.PadLeft(4) & "月"
            Next
            .Item(0, 12).Value = "累計".PadLeft(4)
        End With
    End Sub

    ''' <summary>
    ''' Frames the computer grid the same way, so both twelve-month tabs start at the same month.
    ''' </summary>
    Private Sub DGVComputerFrameMake()
        Dim cntr1 As Integer
        Dim wk As Integer

        With DGVComputer
            .RowCount = 13

            For cntr1 = 0 To 11
                wk = DataArea.CalcM + cntr1
                If wk > 12 Then
                    wk = wk - 12
                End If
                .Item(0, cntr1).Value = wk.ToString.PadLeft(4) & "月"
            Next
            .Item(0, 12).Value = "累計".PadLeft(4)
        End With
    End Sub

    ''' <summary>
    ''' Keeps Button1 near the bottom edge and stretches the tab control, all four pages, the four
    ''' grids and both panels to follow the form size, using fixed pixel offsets.
    ''' </summary>
    Private Sub frmConsolePremium_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Button1.Top = Me.Height - 65

        Tab.Height = Me.Height - 98 - 37
        Tab.Width = Me.Width - 8
        TP1.Height = Tab.Height - 25
        TP2.Height = Tab.Height - 25
        TP3.Height = Tab.Height - 25
        TP4.Height = Tab.Height - 25
        ' The printer grids follow page 1 and the month grids follow page 3. Pages 1 and 2 get the
        ' same size, as do pages 3 and 4.
        DGVUserPrinter.Height = TP1.Height - 6
        DGVComputerPrinter.Height = TP1.Height - 6
        DGVUser.Height = TP3.Height - 6
        DGVComputer.Height = TP3.Height - 6
        TP1.Width = Tab.Width - 8
        TP2.Width = Tab.Width - 8
        TP3.Width = Tab.Width - 8
        TP4.Width = Tab.Width - 8
        DGVUserPrinter.Width = TP1.Width - 6
        DGVComputerPrinter.Width = TP1.Width - 6
        DGVUser.Width = TP3.Width - 6
        DGVComputer.Width = TP3.Width - 6
        P1.Width = Me.Width - 8
        P2.Width = Me.Width - 8

    End Sub

    ''' <summary>
    ''' Tabs 0 and 1 show P1 with the display range; tabs 2 and 3 show P2 with the calculation month
    ''' and the cbKind list. Switching to tab 2 or 3 refills cbKind and clears the selection, so a
    ''' new choice is needed before btnCalc_Click will compute.
    ''' </summary>
    Private Sub Tab_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles Tab.Selected
        Dim cntr1 As Integer

        If Tab.SelectedIndex < 2 Then
            P1.Visible = True
            P2.Visible = False
        Else
            P1.Visible = False
            P2.Visible = True

            If Tab.SelectedIndex = 2 Then
                lbKind.Text = "ユーザ"
                cbKind.Items.Clear()
                ' Items are added in UserTable order from 1, so list index k maps to UserTable(k +
                ' 1), the mapping cbKind_SelectedIndexChanged uses.
                For cntr1 = 1 To DataArea.UserCount
                    cbKind.Items.Add(DataArea.UserTable(cntr1).UserName & "(" & DataArea.UserTable(cntr1).UserRealName & ")")
                Next
                btnCalc.Text = "集計"
                DataArea.ChozenUserNo = -1
            Else
                cbKind.Items.Clear()
                lbKind.Text = "コンピュータ"
                ' Until computer names have been fetched, btnCalc fetches them and its caption
                ' says so; after that it computes.
                If Not DataArea.ComputerNameGetFlag Then
                    btnCalc.Text = "コンピュータ名取出し"
                Else
                    btnCalc.Text = "集計"
                    If DataArea.ComputerNameCount > 0 Then
                        For cntr1 = 1 To DataArea.ComputerNameCount
                            cbKind.Items.Add(DataArea.ComputerNameTable(cntr1))
                        Next
                    End If
                End If
                DataArea.ChozenComputerNo = -1
            End If
            cbKind.Text = ""
        End If

        ' DispData chooses the grid that DispEdit and CSVEdit read, so just selecting a tab
        ' changes what print and CSV output, even without recomputing.
        DispData = Tab.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Stores the range choice, which is also saved on close, and recomputes the start of the
    ''' range.
    ''' </summary>
    Private Sub CB1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB1.SelectedIndexChanged

        DataArea.DispIndex = CB1.SelectedIndex

        CB1Edit()
    End Sub
    ''' <summary>
    ''' Index 0 to 11 means a range of index + 1 months ending at DispToY/DispToM; index 12 means 24
    ''' months; index 13 means no start. For 13 the From labels are hidden, and DateSQL checks
    ''' lbFromY.Visible to drop the lower bound.
    ''' </summary>
    Private Sub CB1Edit()

        If CB1.SelectedIndex = 13 Then
            lbFromY.Visible = False
            Label2.Visible = False
            lbFromM.Visible = False
            Label3.Text = "　～"
            DataArea.DispFromY = 1900
            DataArea.DispFromM = 1
        Else
            lbFromY.Visible = True
            Label2.Visible = True
            lbFromM.Visible = True
            Label3.Text = "月～"
            If CB1.SelectedIndex <> 12 Then
                ' Example: DispToM 2 with index 3 gives 2 - 3 = -1, which wraps to month 11 of the
                ' previous year, covering months 11, 12, 1 and 2. The subtraction is at most 11,
                ' so one wrap is always enough.
                DataArea.DispFromM = DataArea.DispToM - CB1.SelectedIndex
                DataArea.DispFromY = DataArea.DispToY
                If DataArea.DispFromM < 1 Then
                    DataArea.DispFromM = DataArea.DispFromM + 12
                    DataArea.DispFromY = DataArea.DispFromY - 1
                End If
                lbFromY.Text = DataArea.DispFromY.ToString
                lbFromM.Text = DataArea.DispFromM.ToString
            Else
                ' Covers 24 months ending at DispTo. For DispToM 5 the start is 5 - 23 + 24 = 6
                ' two years earlier. For DispToM 12 the start is month 1 of the previous year, the
                ' same 24-month span without a wrap.
                DataArea.DispFromM = DataArea.DispToM - 23
                If DataArea.DispToM <> 12 Then
                    DataArea.DispFromM = DataArea.DispFromM + 24
                    DataArea.DispFromY = DataArea.DispToY - 2
                Else
                    DataArea.DispFromM = 1
                    DataArea.DispFromY = DataArea.DispToY - 1
                End If
                lbFromY.Text = DataArea.DispFromY.ToString
                lbFromM.Text = DataArea.DispFromM.ToString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the tab 0 or tab 1 report for the current display range. For every user or
    ''' computer and every printer, it sums DocumentPages in tblPrintingData within the range. It
    ''' then folds each printer into its top-level printer and lists only combinations with a
    ''' positive total. Other tabs do nothing here.
    ''' </summary>
    Private Sub btnReRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReRead.Click
        Dim DateSQLString As String
        Dim cntr1 As Integer
        Dim cntr2 As Integer
        Dim UPcntr1 As Integer
        Dim PCntr1 As Integer
        Dim StrIn As String
        Dim PGcntr1 As Integer
        Dim cntr0 As Integer

        If Tab.SelectedIndex = 0 Then
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' DateSQLString is filled through the ByRef argument and appended to every per-pair
            ' filter.
            DateSQL(DateSQLString)

            If Not DBOpen(cn1, DataArea.DBPath, "21") Then
                End
            End If

            ' The tables are resized to the current counts and cleared, so counts changed by a
            ' reload are picked up.
            ReDim DataArea.PrintPaperSumTable(DataArea.UserCount, DataArea.PrinterCount)
            ReDim DataArea.ParentPrintPaperSumTable(DataArea.UserCount, DataArea.ParentPrinterCount)

            For cntr1 = 1 To DataArea.UserCount
                For cntr2 = 1 To DataArea.PrinterCount
                    ' Each user-printer pair gets its own RecordSum call, so the number of queries
                    ' is UserCount times PrinterCount.
                    StrIn = "UserID = " & DataArea.UserTable(cntr1).UserID.ToString & " AND PrinterID = " & DataArea.PrinterTable(cntr2).PrinterID.ToString & " AND " & DateSQLString
                    DataArea.PrintPaperSumTable(cntr1, cntr2) = 0

                    If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StrIn, DataArea.PrintPaperSumTable(cntr1, cntr2), "DocumentPages", "23") Then
                        End
                    End If
                Next
            Next
            If Not DBClose(cn1, "24") Then
                End
            End If

            ' A printer counts toward top-level entry P when it is P itself or names P as its
            ' parent. Only one level of parentage is followed.
            For UPcntr1 = 1 To DataArea.UserCount
                For PGcntr1 = 1 To DataArea.ParentPrinterCount
                    DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) = 0
                    For PCntr1 = 1 To DataArea.PrinterCount
                        If DataArea.PrinterTable(PCntr1).PrinterID = DataArea.ParentPrinterTable(PGcntr1).PrinterID Or DataArea.PrinterTable(PCntr1).ParentPrinterID = DataArea.ParentPrinterTable(PGcntr1).PrinterID Then
                            DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) = DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) + DataArea.PrintPaperSumTable(UPcntr1, PCntr1)
                        End If
                    Next
                Next
            Next

            ' RowCount 1 followed by one Rows.Add per result lets the cells at index cntr0,
            ' counting from 0, be filled in order. The final cntr0 goes to UPcntFP, which DispEdit
            ' and CSVEdit use as the number of rows to read.
            With DGVUserPrinter
                .RowCount = 1
                cntr0 = 0

                For UPcntr1 = 1 To DataArea.UserCount
                    For PGcntr1 = 1 To DataArea.ParentPrinterCount
                        ' Zero totals are skipped, so pairs that never printed do not appear.
                        If DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) > 0 Then
                            .Rows.Add()
                            .Item(0, cntr0).Value = DataArea.UserTable(UPcntr1).UserName & "(" & DataArea.UserTable(UPcntr1).UserRealName & ")"
                            .Item(1, cntr0).Value = DataArea.ParentPrinterTable(PGcntr1).CommonPrinterName
                            ' Format groups digits with thousands separators, so 1234567 becomes
                            ' 1,234,567.
                            .Item(2, cntr0).Value = Format(DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1), "##,###,###,##0")
                            cntr0 = cntr0 + 1
                        End If
                    Next
                Next
            End With

            ' The range used for this result is copied to the FP1 fields, so the print header
            ' shows it even if the range controls change later.
            DispData = 1
            UPcntFP = cntr0
            DispFromYFP1 = DataArea.DispFromY
            DispFromMFP1 = DataArea.DispFromM
            DispToYFP1 = DataArea.DispToY
            DispToMFP1 = DataArea.DispToM
            DispIndexFP1 = DataArea.DispIndex
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        ElseIf Tab.SelectedIndex = 1 Then
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' Computer names are read when first needed, and read again only while none have been
            ' found.
            If Not DataArea.ComputerNameGetFlag Then
                ComputerNameGet()
            End If

            ' With no computer names there is nothing to sum, so the handler returns before
            ' opening the database.
            If DataArea.ComputerNameCount < 1 Then
                Exit Sub
            End If

            DateSQL(DateSQLString)

            If Not DBOpen(cn1, DataArea.DBPath, "61") Then
                End
            End If

            ReDim DataArea.PrintPaperSumTable(DataArea.ComputerNameCount, DataArea.PrinterCount)
            ReDim DataArea.ParentPrintPaperSumTable(DataArea.ComputerNameCount, DataArea.ParentPrinterCount)
            For cntr1 = 1 To DataArea.ComputerNameCount
                For cntr2 = 1 To DataArea.PrinterCount
                    ' Single quotes in a computer name are doubled so the name stays inside the
                    ' quoted SQL literal.
                    StrIn = "ComputerName = '" & Replace(DataArea.ComputerNameTable(cntr1), "'", "''") & "' AND PrinterID = " & DataArea.PrinterTable(cntr2).PrinterID.ToString & " AND " & DateSQLString
                    DataArea.PrintPaperSumTable(cntr1, cntr2) = 0

                    If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StrIn, DataArea.PrintPaperSumTable(cntr1, cntr2), "DocumentPages", "23") Then
                        End
                    End If
                Next
            Next
            If Not DBClose(cn1, "64") Then
                End
            End If

            For UPcntr1 = 1 To DataArea.ComputerNameCount
                For PGcntr1 = 1 To DataArea.ParentPrinterCount
                    DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) = 0
                    For PCntr1 = 1 To DataArea.PrinterCount
                        If DataArea.PrinterTable(PCntr1).PrinterID = DataArea.ParentPrinterTable(PGcntr1).PrinterID Or DataArea.PrinterTable(PCntr1).ParentPrinterID = DataArea.ParentPrinterTable(PGcntr1).PrinterID Then
                            DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) = DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) + DataArea.PrintPaperSumTable(UPcntr1, PCntr1)
                        End If
                    Next
                Next
            Next

            With DGVComputerPrinter
                .RowCount = 1
                cntr0 = 0

                For UPcntr1 = 1 To DataArea.ComputerNameCount
                    For PGcntr1 = 1 To DataArea.ParentPrinterCount
                        If DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1) > 0 Then
                            .Rows.Add()
                            .Item(0, cntr0).Value = DataArea.ComputerNameTable(UPcntr1)
                            .Item(1, cntr0).Value = DataArea.ParentPrinterTable(PGcntr1).CommonPrinterName
                            .Item(2, cntr0).Value = Format(DataArea.ParentPrintPaperSumTable(UPcntr1, PGcntr1), "##,###,###,##0")
                            cntr0 = cntr0 + 1
                        End If
                    Next
                Next
            End With

            ' This is the same snapshot as for tab 0, kept in the FP2 fields so each tab's header
            ' keeps its own range.
            DispData = 2
            CPcntFP = cntr0
            DispFromYFP2 = DataArea.DispFromY
            DispFromMFP2 = DataArea.DispFromM
            DispToYFP2 = DataArea.DispToY
            DispToMFP2 = DataArea.DispToM
            DispIndexFP2 = DataArea.DispIndex
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Builds the date filter for the display range into DSS. The lower bound, the first day of the
    ''' From month, is added only when the From labels are visible, that is, outside the no-start
    ''' mode. It reads the label text while the upper bound reads DataArea, so every change to the
    ''' range must update both; CB1Edit and the year and month buttons do. Dates use the #y/m/d#
    ''' literal form of Access SQL.
    ''' </summary>
    Private Sub DateSQL(ByRef DSS As String)


        DSS = ""
        If lbFromY.Visible Then
            DSS = "dbDateTime >= #" & lbFromY.Text & "/" & lbFromM.Text & "/1# AND "
        End If

        DSS = DSS & "dbDateTime < #"
        ' The upper bound is exclusive, the first day of the month after DispTo; for DispToM 12
        ' that is January 1 of DispToY + 1.
        If DataArea.DispToM = 12 Then
            DSS = DSS & (DataArea.DispToY + 1).ToString & "/1/1#"
        Else
            DSS = DSS & DataArea.DispToY.ToString & "/" & (DataArea.DispToM + 1).ToString & "/1#"
        End If

    End Sub
    ''' <summary>
    ''' Builds the filter for month i (1 to 12) of the twelve-month window that starts at
    ''' CalcY/CalcM. Sw True gives that month itself; False gives the same month one year earlier.
    ''' Example: CalcM 10 with i 4 gives month 13, which wraps to month 1 of CalcY + 1; with Sw
    ''' False the range then runs from month 1 of CalcY up to month 2 of CalcY.
    ''' </summary>
    Private Sub CalcDateSQL(ByVal i As Integer, ByRef DSS As String, ByVal Sw As Boolean)

        Dim yy1 As Integer
        Dim mm1 As Integer

        yy1 = DataArea.CalcY
        mm1 = DataArea.CalcM + i - 1
        If mm1 > 12 Then
            yy1 = yy1 + 1
            mm1 = mm1 - 12
        End If

        DSS = ""
        If Sw Then
            DSS = "dbDateTime >= #" & yy1.ToString & "/" & mm1.ToString & "/1# AND "
            DSS = DSS & "dbDateTime < #"
            If mm1 = 12 Then
                DSS = DSS & (yy1 + 1).ToString & "/1/1#"
            Else
                DSS = DSS & yy1.ToString & "/" & (mm1 + 1).ToString & "/1#"
            End If
        Else
            DSS = "dbDateTime >= #" & (yy1 - 1).ToString & "/" & mm1.ToString & "/1# AND "
            DSS = DSS & "dbDateTime < #"
            ' For December the end is January 1 of the next year, which is yy1 for the earlier-year
            ' range.
            If mm1 = 12 Then
                DSS = DSS & yy1.ToString & "/1/1#"
            Else
                DSS = DSS & (yy1 - 1).ToString & "/" & (mm1 + 1).ToString & "/1#"
            End If
        End If
    End Sub

    ''' <summary>
    ''' On tab 2, sums the chosen user's pages for each of the twelve months and for the same months
    ''' a year earlier, then fills DGVUser with a total row. Tab 3 does the same for the chosen
    ''' computer, but its first click only fetches computer names. Nothing is computed without a
    ''' selection in cbKind.
    ''' </summary>
    Private Sub btnCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalc.Click
        Dim DateSQLString0 As String
        Dim DateSQLString1 As String
        Dim cntr1 As Integer
        Dim StIn As String
        Dim KindWhere As String

        If Tab.SelectedIndex = 2 Then
            ' Framing comes before the selection check, so the month labels follow a changed CalcM
            ' even when no user is chosen.
            DGVUserFrameMake()
            If DataArea.ChozenUserNo < 1 Then
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' Row 13 is cleared too, because it collects the totals added in the display loop.
            For cntr1 = 1 To 13
                DataArea.YSumTable(cntr1, 1) = 0
                DataArea.YSumTable(cntr1, 2) = 0
            Next

            If Not DBOpen(cn1, DataArea.DBPath, "31") Then
                End
            End If

            ' ChozenUserNo is 1-based, matching UserTable.
            KindWhere = "UserID = " & DataArea.UserTable(DataArea.ChozenUserNo).UserID.ToString & " AND "

            DateSQLString0 = ""
            ' Column 1 of YSumTable holds this year's counts and column 2 the previous year's, 24
            ' RecordSum calls in all.
            For cntr1 = 1 To 12
                CalcDateSQL(cntr1, DateSQLString0, True)
                StIn = KindWhere & DateSQLString0

                If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StIn, DataArea.YSumTable(cntr1, 1), "DocumentPages", "23") Then
                    End
                End If
            Next

            DateSQLString1 = ""
            For cntr1 = 1 To 12
                CalcDateSQL(cntr1, DateSQLString1, False)
                StIn = KindWhere & DateSQLString1

                If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StIn, DataArea.YSumTable(cntr1, 2), "DocumentPages", "23") Then
                    End
                End If
            Next

            If Not DBClose(cn1, "36") Then
                End
            End If

            ' Grid row cntr1 - 1 shows month cntr1; row 12 shows the sums gathered in
            ' YSumTable(13, ...).
            With DGVUser
                For cntr1 = 1 To 12
                    .Item(1, cntr1 - 1).Value = Format(DataArea.YSumTable(cntr1, 1), "#,###,###,##0")
                    .Item(2, cntr1 - 1).Value = Format(DataArea.YSumTable(cntr1, 2), "#,###,###,##0")
                    ' Totals are summed from the stored numbers, not from the formatted grid text.
                    DataArea.YSumTable(13, 1) = DataArea.YSumTable(13, 1) + DataArea.YSumTable(cntr1, 1)
                    DataArea.YSumTable(13, 2) = DataArea.YSumTable(13, 2) + DataArea.YSumTable(cntr1, 2)
                Next
                .Item(1, 12).Value = Format(DataArea.YSumTable(13, 1), "#,###,###,##0")
                .Item(2, 12).Value = Format(DataArea.YSumTable(13, 2), "#,###,###,##0")
            End With
            ' A nonzero UcntFP enables print and CSV for this tab. The name, start month and user
            ' index are kept so the header describes this result even after the selection changes.
            UcntFP = 12
            DataArea.SelectName = DataArea.UserTable(DataArea.ChozenUserNo).UserName & "(" & DataArea.UserTable(DataArea.ChozenUserNo).UserRealName & ")"
            DataArea.CalcYFP1 = DataArea.CalcY
            DataArea.CalcMFP1 = DataArea.CalcM
            DataArea.PrintUserNo = DataArea.ChozenUserNo

            Cursor.Current = Cursors.Default
            Application.DoEvents()
        ElseIf Tab.SelectedIndex = 3 Then

            ' The first click on tab 3 fills cbKind with the names, changes the caption and
            ' confirms with a message. If no names are found, the caption and the flag stay
            ' unchanged, so the next click tries again.
            If Not DataArea.ComputerNameGetFlag Then

                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                ComputerNameGet()
                If DataArea.ComputerNameCount > 0 Then
                    For cntr1 = 1 To DataArea.ComputerNameCount
                        cbKind.Items.Add(DataArea.ComputerNameTable(cntr1))
                    Next
                    MsgBox("コンピュータ名を取り出しました。", MsgBoxStyle.OkOnly, "epmConsolePremium")
                    btnCalc.Text = "集計"
                End If

                Cursor.Current = Cursors.Default
                Application.DoEvents()

            Else

                ' A computer must be chosen in cbKind; ChozenComputerNo is 1-based like
                ' ComputerNameTable.
                If DataArea.ChozenComputerNo < 1 Then
                    Exit Sub
                End If
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                DGVComputerFrameMake()
                For cntr1 = 1 To 13
                    DataArea.YSumTable(cntr1, 1) = 0
                    DataArea.YSumTable(cntr1, 2) = 0
                Next
                If Not DBOpen(cn1, DataArea.DBPath, "51") Then
                    End
                End If

                ' Quotes are doubled for SQL, as in btnReRead_Click.
                KindWhere = "ComputerName = '" & Replace(DataArea.ComputerNameTable(DataArea.ChozenComputerNo), "'", "''") & "' AND "
                DateSQLString0 = ""
                For cntr1 = 1 To 12
                    CalcDateSQL(cntr1, DateSQLString0, True)
                    StIn = KindWhere & DateSQLString0

                    If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StIn, DataArea.YSumTable(cntr1, 1), "DocumentPages", "23") Then
                        End
                    End If
                Next

                DateSQLString1 = ""
                For cntr1 = 1 To 12
                    CalcDateSQL(cntr1, DateSQLString1, False)
                    StIn = KindWhere & DateSQLString1

                    If Not RecordSum(cn1, cmd1, dr1, DBPath, "tblPrintingData", StIn, DataArea.YSumTable(cntr1, 2), "DocumentPages", "23") Then
                        End
                    End If
                Next

                If Not DBClose(cn1, "56") Then
                    End
                End If

                With DGVComputer
                    For cntr1 = 1 To 12
                        .Item(1, cntr1 - 1).Value = Format(DataArea.YSumTable(cntr1, 1), "#,###,###,##0")
                        .Item(2, cntr1 - 1).Value = Format(DataArea.YSumTable(cntr1, 2), "#,###,###,##0")
                        DataArea.YSumTable(13, 1) = DataArea.YSumTable(13, 1) + DataArea.YSumTable(cntr1, 1)
                        DataArea.YSumTable(13, 2) = DataArea.YSumTable(13, 2) + DataArea.YSumTable(cntr1, 2)
                    Next
                    .Item(1, 12).Value = Format(DataArea.YSumTable(13, 1), "#,###,###,##0")
                    .Item(2, 12).Value = Format(DataArea.YSumTable(13, 2), "#,###,###,##0")
                End With
                CcntFP = 12
                ' This snapshot feeds the DispData 4 header in DispFinalEdit and CSVFinalEdit.
                DataArea.SelectName = DataArea.ComputerNameTable(DataArea.ChozenComputerNo)
                DataArea.CalcYFP2 = DataArea.CalcY
                DataArea.CalcMFP2 = DataArea.CalcM
                DataArea.PrintComputerNo = DataArea.ChozenComputerNo

                Cursor.Current = Cursors.Default
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the 1-based DataArea.ComputerNameTable from the distinct ComputerName values in
    ''' tblPrintingData. RecordDistinctGet runs once per counted value, with cntr9 as its position,
    ''' and each name is appended only if it is not already present, so the table holds no
    ''' duplicates.
    ''' </summary>
    Private Sub ComputerNameGet()
        Dim ComputerNameCountWk As Integer
        Dim cntr1 As Integer
        Dim cntr2 As Integer
        Dim cntr9 As Integer
        Dim Joutai As Boolean

        ' The count is reset first, so a second call rebuilds the table from scratch; the first
        ' name found recreates the array with ReDim.
        DataArea.ComputerNameCount = 0

        If Not DBOpen(cn1, DBPath, "41") Then
            End
        End If
        'テーブルのレコード数を取り出し
        If Not RecordDistinctCountGet(cn1, cmd1, dr1, DBPath, "tblPrintingData", "", "ComputerName", ComputerNameCountWk, "42") Then
            End
        End If

        '全データ読込み
        If ComputerNameCountWk > 0 Then
            cntr9 = 0
            For cntr1 = 1 To ComputerNameCountWk
                ' Any read failure ends the process, like the other database steps.
                If Not RecordDistinctGet(cn1, cmd1, dr1, DBPath, "tblPrintingData", "", "ComputerName", cntr9, "43") Then
                    End
                End If
                If DataArea.ComputerNameCount < 1 Then
                    DataArea.ComputerNameCount = 1
                    ReDim DataArea.ComputerNameTable(DataArea.ComputerNameCount)

                    DataArea.ComputerNameTable(DataArea.ComputerNameCount) = dr1.GetString(0)
                Else
                    Joutai = False
                    For cntr2 = 1 To DataArea.ComputerNameCount
                        ' A linear scan over the names found so far decides whether this name is
                        ' new.
                        If DataArea.ComputerNameTable(cntr2) = dr1.GetString(0) Then
                            Joutai = True
                            Exit For
                        End If
                    Next
                    If Not Joutai Then
                        DataArea.ComputerNameCount = DataArea.ComputerNameCount + 1
                        ReDim Preserve DataArea.ComputerNameTable(DataArea.ComputerNameCount)
                        DataArea.ComputerNameTable(DataArea.ComputerNameCount) = dr1.GetString(0)
                    End If
                End If
            Next
        End If

        If Not DBClose(cn1, "44") Then
            End
        End If

        ' The flag is set only when at least one name was found; Tab_Selected and btnCalc_Click
        ' check it to choose between fetching and computing.
        If DataArea.ComputerNameCount > 0 Then
            DataArea.ComputerNameGetFlag = True
        End If
    End Sub

    ''' <summary>
    ''' The year buttons move both ends of the display range by one year, so its length stays fixed.
    ''' </summary>
    Private Sub btnYUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYUp.Click
        DataArea.DispToY = DataArea.DispToY + 1
        lbToY.Text = DataArea.DispToY.ToString
        ' In the no-start mode (index 13) only the end moves, because the start is fixed.
        If CB1.SelectedIndex <> 13 Then
            DataArea.DispFromY = DataArea.DispFromY + 1
            lbFromY.Text = DataArea.DispFromY.ToString
        End If
    End Sub

    Private Sub btnYDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYDwn.Click
        DataArea.DispToY = DataArea.DispToY - 1
        lbToY.Text = DataArea.DispToY.ToString
        If CB1.SelectedIndex <> 13 Then
            DataArea.DispFromY = DataArea.DispFromY - 1
            lbFromY.Text = DataArea.DispFromY.ToString
        End If
    End Sub

    ''' <summary>
    ''' The month buttons shift both ends by one month with wrap: month 12 plus one becomes month 1
    ''' of the next year. The year label is refreshed only when the year changes.
    ''' </summary>
    Private Sub btnMUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMUp.Click
        DataArea.DispToM = DataArea.DispToM + 1
        If DataArea.DispToM > 12 Then
            DataArea.DispToY = DataArea.DispToY + 1
            lbToY.Text = DataArea.DispToY.ToString
            DataArea.DispToM = 1
        End If
        lbToM.Text = DataArea.DispToM.ToString
        ' The start moves with the end, so a range of n months stays n months long.
        If CB1.SelectedIndex <> 13 Then
            DataArea.DispFromM = DataArea.DispFromM + 1
            If DataArea.DispFromM > 12 Then
                DataArea.DispFromY = DataArea.DispFromY + 1
                lbFromY.Text = DataArea.DispFromY.ToString
                DataArea.DispFromM = 1
            End If
            lbFromM.Text = DataArea.DispFromM.ToString
        End If
    End Sub

    ''' <summary>
    ''' Works like btnMUp_Click in reverse: month 1 minus one becomes month 12 of the previous year.
    ''' </summary>
    Private Sub BtnMDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMDwn.Click
        DataArea.DispToM = DataArea.DispToM - 1
        If DataArea.DispToM < 1 Then
            DataArea.DispToY = DataArea.DispToY - 1
            lbToY.Text = DataArea.DispToY.ToString
            DataArea.DispToM = 12
        End If
        lbToM.Text = DataArea.DispToM.ToString
        If CB1.SelectedIndex <> 13 Then
            DataArea.DispFromM = DataArea.DispFromM - 1
            If DataArea.DispFromM < 1 Then
                DataArea.DispFromY = DataArea.DispFromY - 1
                lbFromY.Text = DataArea.DispFromY.ToString
                DataArea.DispFromM = 12
            End If
            lbFromM.Text = DataArea.DispFromM.ToString
        End If
    End Sub

    ''' <summary>
    ''' Changes the start year of the twelve-month calculation, used by CalcDateSQL.
    ''' </summary>
    Private Sub btnFYUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFYUp.Click
        DataArea.CalcY = DataArea.CalcY + 1
        lblY.Text = DataArea.CalcY.ToString
    End Sub

    Private Sub btnFYDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFYDwn.Click
        DataArea.CalcY = DataArea.CalcY - 1
        lblY.Text = DataArea.CalcY.ToString
    End Sub

    ''' <summary>
    ''' Changes CalcM with wrap into CalcY. The grid month labels follow on the next btnCalc_Click,
    ''' which reframes the grid.
    ''' </summary>
    Private Sub btnFMUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFMUp.Click
        DataArea.CalcM = DataArea.CalcM + 1
        If DataArea.CalcM > 12 Then
            DataArea.CalcY = DataArea.CalcY + 1
            lblY.Text = DataArea.CalcY.ToString
            DataArea.CalcM = 1
        End If
        lblM.Text = DataArea.CalcM.ToString
    End Sub

    Private Sub btnFMDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFMDwn.Click
        DataArea.CalcM = DataArea.CalcM - 1
        If DataArea.CalcM < 1 Then
            DataArea.CalcY = DataArea.CalcY - 1
            lblY.Text = DataArea.CalcY.ToString
            DataArea.CalcM = 12
        End If
        lblM.Text = DataArea.CalcM.ToString
    End Sub

    ''' <summary>
    ''' Maps the list index to the 1-based table index. A SelectedIndex of -1 gives 0, which
    ''' btnCalc_Click treats as no selection.
    ''' </summary>
    Private Sub cbKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbKind.SelectedIndexChanged
        If Tab.SelectedIndex = 2 Then
            DataArea.ChozenUserNo = cbKind.SelectedIndex + 1
        Else
            DataArea.ChozenComputerNo = cbKind.SelectedIndex + 1
        End If
    End Sub

    ''' <summary>
    ''' Shows the timer settings form modally, then closes its default instance.
    ''' </summary>
    Private Sub タイマプログラム設定TToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles タイマプログラム設定TToolStripMenuItem.Click
        frmTimerSetting.ShowDialog()
        frmTimerSetting.Close()
    End Sub

    ''' <summary>
    ''' Edits PrintDocument1's default page settings, from which pdoc_PrintPage reads the margins,
    ''' paper size and orientation. Cancel leaves the settings unchanged.
    ''' </summary>
    Private Sub プリンタの設定ZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プリンタの設定ZToolStripMenuItem.Click
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        If PageSetupDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If
    End Sub

    ''' <summary>
    ''' Printing needs PrintData. DispEdit, given an empty separator, builds fixed-width rows from
    ''' the grid chosen by DispData. The check stops when nothing is shown, and DispFinalEdit
    ''' prepends the title, range and column headings before printing.
    ''' </summary>
    Private Sub 印刷ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷ToolStripMenuItem.Click
        DispEdit("")
        ' PrintData stays empty when DispData is 0 or the row count for that grid is below 1.
        If DataArea.DispData = 0 Or DataArea.PrintData = "" Then
            MsgBox("データは表示されていません。", MsgBoxStyle.OkOnly, "epmConsolePremium")
            Exit Sub
        End If

        DispFinalEdit()

        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub


    ''' <summary>
    ''' Prepares the text the same way as printing, then shows the PreView form modally.
    ''' </summary>
    Private Sub 印刷プレビューPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷プレビューPToolStripMenuItem.Click
        DispEdit("")
        If DataArea.DispData = 0 Or DataArea.PrintData = "" Then
            MsgBox("データは表示されていません。", MsgBoxStyle.OkOnly, "epmConsolePremium")
            Exit Sub
        End If

        DispFinalEdit()

        PreView.ShowDialog()
        PreView.Close()
    End Sub



    ''' <summary>
    ''' CSVEdit with a comma separator quotes each cell, and CSVFinalEdit prepends the CSV header
    ''' rows. The file is written only after the save dialog; Cancel writes nothing.
    ''' </summary>
    Private Sub CSV出力VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSV出力VToolStripMenuItem.Click
        CSVEdit(",")
        If DataArea.DispData = 0 Or DataArea.PrintData = "" Then
            MsgBox("データは表示されていません。", MsgBoxStyle.OkOnly, "epmConsolePremium")
            Exit Sub
        End If

        CSVFinalEdit()

        Dim filePath As String
        Dim Fnum As Integer
        With SFD
            .FileName = ""
            .Title = "名前を付けて保存"
            ' Only the .csv filter is offered.
            .Filter = "csvﾌｧｲﾙ (*.csv)|*.csv"
        End With
        Dim r As DialogResult = SFD.ShowDialog()
        If r = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        filePath = SFD.FileName  'ファイルのフルパスを取得する時
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' A failure while opening or writing shows an error message instead of ending the process.
        Try
            Fnum = FreeFile()
            ' Output mode replaces a file whose overwrite the dialog has confirmed. PrintLine adds
            ' one more line end after the last row.
            FileOpen(Fnum, filePath, OpenMode.Output)
            PrintLine(Fnum, DataArea.PrintData)
            FileClose(Fnum)
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox("ファイル出力中にエラーが発生しました。", MsgBoxStyle.OkOnly, "epmConsolePremium")
        End Try


    End Sub

    ''' <summary>
    ''' Prepends a plain-text header to DataArea.PrintData, chosen by DispData. It holds the report
    ''' title, the range or calculation month from the snapshots taken when the result was computed,
    ''' a rule line and column headings. Only DispData 1 to 4 have headers; any other value leaves
    ''' PrintData unchanged.
    ''' </summary>
    Private Sub DispFinalEdit()
        Dim wkstr As String

        Select Case DispData
            Case 1
                wkstr = "ユーザ別×プリンタ別" & vbCrLf & vbCrLf
                wkstr = wkstr & "　　集計期間："
                ' Index 13 has no start, so only the end month is printed.
                If DataArea.DispIndexFP1 <> 13 Then
                    wkstr = wkstr & DataArea.DispFromYFP1.ToString & "年"
                    wkstr = wkstr & DataArea.DispFromMFP1.ToString & "月　～　"
                    wkstr = wkstr & DataArea.DispToYFP1.ToString & "年"
                    wkstr = wkstr & DataArea.DispToMFP1.ToString & "月"
                Else
                    wkstr = wkstr & "　～　"
                    wkstr = wkstr & DataArea.DispToYFP1.ToString & "年"
                    wkstr = wkstr & DataArea.DispToMFP1.ToString & "月"
                End If
                wkstr = wkstr & vbCrLf & vbCrLf
                wkstr = wkstr & "----------------------------------------------------------------------------------" & vbCrLf

                ' Heading widths 40 and 32 match the first two column widths DispEdit uses for
                ' rows, so the headings sit over their columns.
                wkstr = wkstr & MidB("ユーザ名".PadRight(40, " "c), 1, 40)
                wkstr = wkstr & MidB("プリンタ名".PadRight(32, " "c), 1, 32)
                wkstr = wkstr & MidB("枚数".PadLeft(8, " "c), 1, 10) & vbCrLf

                ' The header goes in front of the rows DispEdit already built, so DispEdit must
                ' run first.
                DataArea.PrintData = wkstr & DataArea.PrintData

            Case 2
                wkstr = "コンピュータ別×プリンタ別" & vbCrLf & vbCrLf
                wkstr = wkstr & "　　集計期間："
                If DataArea.DispIndexFP2 <> 13 Then
                    wkstr = wkstr & DataArea.DispFromYFP2.ToString & "年"
                    wkstr = wkstr & DataArea.DispFromMFP2.ToString & "月　～　"
                    wkstr = wkstr & DataArea.DispToYFP2.ToString & "年"
                    wkstr = wkstr & DataArea.DispToMFP2.ToString & "月"
                Else
                    wkstr = wkstr & "　～　"
                    wkstr = wkstr & DataArea.DispToYFP2.ToString & "年"
                    wkstr = wkstr & DataArea.DispToMFP2.ToString & "月"
                End If
                wkstr = wkstr & vbCrLf & vbCrLf
                wkstr = wkstr & "----------------------------------------------------------------------------------" & vbCrLf

                wkstr = wkstr & MidB("コンピュータ名".PadRight(40, " "c), 1, 40)
                wkstr = wkstr & MidB("プリンタ名".PadRight(32, " "c), 1, 32)
                wkstr = wkstr & MidB("枚数".PadLeft(8, " "c), 1, 10) & vbCrLf

                DataArea.PrintData = wkstr & DataArea.PrintData
            Case 3
                wkstr = "ユーザ別集計" & vbCrLf & vbCrLf
                ' PrintUserNo was fixed when the result was computed, so the header names that
                ' user even if cbKind has changed since.
                wkstr = wkstr & "　　ユーザ名：" & DataArea.UserTable(DataArea.PrintUserNo).UserName & "(" & DataArea.UserTable(DataArea.PrintUserNo).UserRealName & ")" & vbCrLf
                wkstr = wkstr & "　　集計期間："
                wkstr = wkstr & DataArea.CalcYFP1.ToString & "年"
                wkstr = wkstr & DataArea.CalcMFP1.ToString & "月"
                wkstr = wkstr & vbCrLf & vbCrLf
                wkstr = wkstr & "--------------------------------------------------" & vbCrLf

                wkstr = wkstr & MidB("　　月　　", 1, 10)
                wkstr = wkstr & MidB("　　　　　今年度枚数", 1, 20)
                wkstr = wkstr & MidB("　　　　　前年度枚数", 1, 20) & vbCrLf

                DataArea.PrintData = wkstr & DataArea.PrintData

            Case 4
                wkstr = "コンピュータ別集計" & vbCrLf & vbCrLf
                wkstr = wkstr & "　　コンピュータ名：" & DataArea.ComputerNameTable(DataArea.PrintComputerNo) & vbCrLf
                wkstr = wkstr & "　　集計期間："
                wkstr = wkstr & DataArea.CalcYFP2.ToString & "年"
                wkstr = wkstr & DataArea.CalcMFP2.ToString & "月"
                wkstr = wkstr & vbCrLf & vbCrLf
                wkstr = wkstr & "--------------------------------------------------" & vbCrLf

                wkstr = wkstr & MidB("　　月　　", 1, 10)
                wkstr = wkstr & MidB("　　　　　今年度枚数", 1, 20)
                wkstr = wkstr & MidB("　　　　　前年度枚数", 1, 20) & vbCrLf

                DataArea.PrintData = wkstr & DataArea.PrintData
        End Select
    End Sub

    ''' <summary>
    ''' The CSV form of DispFinalEdit uses the same titles and snapshots, split into comma-separated
    ''' fields. The no-start range keeps two empty fields, so the end year and month fall in the
    ''' same columns as in the bounded case.
    ''' </summary>
    Private Sub CSVFinalEdit()
        Dim wkstr As String

        Select Case DispData
            Case 1
                wkstr = "ユーザ別×プリンタ別" & vbCrLf
                wkstr = wkstr & "集計期間,"
                If DataArea.DispIndexFP1 <> 13 Then
                    wkstr = wkstr & DataArea.DispFromYFP1.ToString & "年,"
                    wkstr = wkstr & DataArea.DispFromMFP1.ToString & "月,"
                    wkstr = wkstr & DataArea.DispToYFP1.ToString & "年,"
                    wkstr = wkstr & DataArea.DispToMFP1.ToString & "月"
                Else
                    wkstr = wkstr & ",,"
                    wkstr = wkstr & DataArea.DispToYFP1.ToString & "年,"
                    wkstr = wkstr & DataArea.DispToMFP1.ToString & "月"
                End If
                wkstr = wkstr & vbCrLf
                wkstr = wkstr & "ユーザ名,プリンタ名,枚数" & vbCrLf
                DataArea.PrintData = wkstr & DataArea.PrintData

            Case 2
                wkstr = "コンピュータ別×プリンタ別" & vbCrLf
                wkstr = wkstr & "集計期間,"
                If DataArea.DispIndexFP2 <> 13 Then
                    wkstr = wkstr & DataArea.DispFromYFP2.ToString & "年,"
                    wkstr = wkstr & DataArea.DispFromMFP2.ToString & "月,"
                    wkstr = wkstr & DataArea.DispToYFP2.ToString & "年,"
                    wkstr = wkstr & DataArea.DispToMFP2.ToString & "月"
                Else
                    wkstr = wkstr & ",,"
                    wkstr = wkstr & DataArea.DispToYFP2.ToString & "年,"
                    wkstr = wkstr & DataArea.DispToMFP2.ToString & "月"
                End If
                wkstr = wkstr & vbCrLf
                wkstr = wkstr & "コンピュータ名,プリンタ名,枚数" & vbCrLf
                DataArea.PrintData = wkstr & DataArea.PrintData

            Case 3
                wkstr = "ユーザ別集計" & vbCrLf
                ' User name and real name are joined by a comma inside one quoted field, so they
                ' stay in a single CSV cell.
                wkstr = wkstr & "ユーザ名,""" & DataArea.UserTable(DataArea.PrintUserNo).UserName & "," & DataArea.UserTable(DataArea.PrintUserNo).UserRealName & """" & vbCrLf
                wkstr = wkstr & "集計期間,"
                wkstr = wkstr & DataArea.CalcYFP1.ToString & "年,"
                wkstr = wkstr & DataArea.CalcMFP1.ToString & "月"
                wkstr = wkstr & vbCrLf
                wkstr = wkstr & "月,今年度枚数,前年度枚数" & vbCrLf
                DataArea.PrintData = wkstr & DataArea.PrintData

            Case 4
                wkstr = "コンピュータ別集計" & vbCrLf
                wkstr = wkstr & "コンピュータ名,""" & DataArea.ComputerNameTable(DataArea.PrintComputerNo) & """" & vbCrLf
                wkstr = wkstr & "集計期間,"
                wkstr = wkstr & DataArea.CalcYFP2.ToString & "年,"
                wkstr = wkstr & DataArea.CalcMFP2.ToString & "月"
                wkstr = wkstr & vbCrLf
                wkstr = wkstr & "月,今年度枚数,前年度枚数" & vbCrLf
                DataArea.PrintData = wkstr & DataArea.PrintData

        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds DataArea.PrintData from the grid that DispData selects, one line per row, with
    ''' columns padded and cut to fixed widths and Sw placed between them. It reads only the first
    ''' UPcntFP or CPcntFP rows of a printer grid and all 13 rows of a month grid. PrintData stays
    ''' empty when the count is below 1.
    ''' </summary>
    Private Sub DispEdit(ByVal Sw As String)
        Dim cntr1 As Integer
        Dim wkstr() As String

        DataArea.PrintData = ""
        Select Case DispData
            Case 0
                Exit Sub
            Case 1
                If UPcntFP < 1 Then
                    Exit Sub
                End If
                With DGVUserPrinter
                    For cntr1 = 1 To UPcntFP
                        ' The seven-element array holds the text so far plus this row's pieces,
                        ' joined in one String.Concat call.
                        ReDim wkstr(6)
                        wkstr(0) = DataArea.PrintData
                        ' Names are padded right to 40 and 32 and the count padded left to 10, so
                        ' counts line up on the right.
                        wkstr(1) = MidB(.Rows(cntr1 - 1).Cells(0).Value.ToString.PadRight(40, " "c), 1, 40)
                        wkstr(2) = Sw
                        wkstr(3) = MidB(.Rows(cntr1 - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32)
                        wkstr(4) = Sw
                        wkstr(5) = MidB(.Rows(cntr1 - 1).Cells(2).Value.ToString.PadLeft(10, " "c), 1, 10)
                        wkstr(6) = vbCrLf
                        DataArea.PrintData = String.Concat(wkstr)
                    Next
                End With

            Case 2
                If CPcntFP < 1 Then
                    Exit Sub
                End If
                With DGVComputerPrinter
                    For cntr1 = 1 To CPcntFP
                        ReDim wkstr(6)
                        wkstr(0) = DataArea.PrintData
                        wkstr(1) = MidB(.Rows(cntr1 - 1).Cells(0).Value.ToString.PadRight(40, " "c), 1, 40)
                        wkstr(2) = Sw
                        wkstr(3) = MidB(.Rows(cntr1 - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32)
                        wkstr(4) = Sw
                        wkstr(5) = MidB(.Rows(cntr1 - 1).Cells(2).Value.ToString.PadLeft(10, " "c), 1, 10)
                        wkstr(6) = vbCrLf
                        DataArea.PrintData = String.Concat(wkstr)
                    Next
                End With

            Case 3
                If UcntFP < 1 Then
                    Exit Sub
                End If
                With DGVUser
                    For cntr1 = 1 To 13
                        ' A blank line goes before row 13, the total row, to separate it from the
                        ' months.
                        If cntr1 = 13 Then
                            DataArea.PrintData = DataArea.PrintData & vbCrLf
                        End If
                        ReDim wkstr(6)
                        wkstr(0) = DataArea.PrintData
                        ' The month label width of 10 and count widths of 20 match the headings in
                        ' DispFinalEdit cases 3 and 4.
                        wkstr(1) = MidB(.Rows(cntr1 - 1).Cells(0).Value.ToString.PadRight(10, " "c), 1, 10)
                        wkstr(2) = Sw
                        wkstr(3) = MidB(.Rows(cntr1 - 1).Cells(1).Value.ToString.PadLeft(20, " "c), 1, 20)
                        wkstr(4) = Sw
                        wkstr(5) = MidB(.Rows(cntr1 - 1).Cells(2).Value.ToString.PadLeft(20, " "c), 1, 20)
                        wkstr(6) = vbCrLf
                        DataArea.PrintData = String.Concat(wkstr)
                    Next
                End With

            Case 4
                If CcntFP < 1 Then
                    Exit Sub
                End If
                With DGVComputer
                    For cntr1 = 1 To 13
                        If cntr1 = 13 Then
                            DataArea.PrintData = DataArea.PrintData & vbCrLf
                        End If
                        ReDim wkstr(6)
                        wkstr(0) = DataArea.PrintData
                        wkstr(1) = MidB(.Rows(cntr1 - 1).Cells(0).Value.ToString.PadRight(10, " "c), 1, 10)
                        wkstr(2) = Sw
                        wkstr(3) = MidB(.Rows(cntr1 - 1).Cells(1).Value.ToString.PadLeft(20, " "c), 1, 20)
                        wkstr(4) = Sw
                        wkstr(5) = MidB(.Rows(cntr1 - 1).Cells(2).Value.ToString.PadLeft(20, " "c), 1, 20)
                        wkstr(6) = vbCrLf
                        DataArea.PrintData = String.Concat(wkstr)
                    Next
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Builds DataArea.PrintData as CSV from the same grid and rows as DispEdit. Every cell is
    ''' wrapped in double quotes, with Sw between cells and CRLF after each row. The count checks
    ''' match DispEdit.
    ''' </summary>
    Private Sub CSVEdit(ByVal Sw As String)


        Dim cntr1 As Integer

        DataArea.PrintData = ""
        Select Case DispData
            Case 0
                Exit Sub
            Case 1
                If UPcntFP < 1 Then
                    Exit Sub
                End If
                With DGVUserPrinter
                    For cntr1 = 1 To UPcntFP
                        ' Each line has three quoted cells. The count text keeps its thousands
                        ' separators inside the quotes, so those commas do not split the cell.
                        DataArea.PrintData = DataArea.PrintData & """" & .Rows(cntr1 - 1).Cells(0).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(1).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(2).Value & """" & vbCrLf
                    Next
                End With

            Case 2
                If CPcntFP < 1 Then
                    Exit Sub
                End If
                With DGVComputerPrinter
                    For cntr1 = 1 To CPcntFP
                        DataArea.PrintData = DataArea.PrintData & """" & .Rows(cntr1 - 1).Cells(0).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(1).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(2).Value.ToString & """" & vbCrLf
                    Next
                End With
            Case 3
                If UcntFP < 1 Then
                    Exit Sub
                End If
                With DGVUser
                    For cntr1 = 1 To 13
                        ' An empty line separates the twelve months from the total row, as in the
                        ' printed form.
                        If cntr1 = 13 Then
                            DataArea.PrintData = DataArea.PrintData & vbCrLf
                        End If
                        DataArea.PrintData = DataArea.PrintData & """" & .Rows(cntr1 - 1).Cells(0).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(1).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(2).Value.ToString & """" & vbCrLf
                    Next
                End With

            Case 4
                If CcntFP < 1 Then
                    Exit Sub
                End If
                With DGVComputer
                    For cntr1 = 1 To 13
                        If cntr1 = 13 Then
                            DataArea.PrintData = DataArea.PrintData & vbCrLf
                        End If
                        DataArea.PrintData = DataArea.PrintData & """" & .Rows(cntr1 - 1).Cells(0).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(1).Value.ToString & """" & Sw & """" & .Rows(cntr1 - 1).Cells(2).Value.ToString & """" & vbCrLf
                    Next
                End With
        End Select
    End Sub

#Region "印刷Module"
    ''' <summary>
    ''' Prints DataArea.PrintData across as many pages as needed. Each call measures how many
    ''' characters from PrintedChars onward fit the printable area, draws them and advances
    ''' PrintedChars. It asks for another page while text remains.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '印刷ページの設定
        Dim ps As System.Drawing.Printing.PageSettings = PrintDocument1.DefaultPageSettings
        ' A fixed font of 10.5 points is created for each page. The padded columns built in
        ' DispEdit line up only when every character has the same width.
        Dim printFont As New Font("ＭＳ ゴシック", 10.5)
        Dim f As Integer
        Dim n As Integer
        Dim ph As Integer
        Dim pw As Integer
        Dim px As Integer
        Dim py As Integer
        Dim hh As Integer
        Dim area As RectangleF

        '印刷できる範囲を計算しておく
        ph = ps.PaperSize.Height - ps.Margins.Top - ps.Margins.Bottom '印刷するエリアの高さ
        ' PaperSize and Margins are in hundredths of an inch, the same unit the PrintPage graphics
        ' uses by default, so these values serve directly as drawing coordinates.
        pw = ps.PaperSize.Width - ps.Margins.Left - ps.Margins.Right '印刷するエリアの幅
        px = ps.Margins.Left '余白の幅
        py = ps.Margins.Top '余白の幅

        ' PaperSize gives portrait dimensions, so for landscape the printable width and height are
        ' swapped.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            hh = ph : ph = pw : pw = hh
        End If

        area = New RectangleF(px, py, pw, ph) '印刷ページ範囲
        ' LineLimit lays out only whole lines, so the character count from MeasureString matches
        ' what DrawString shows and no line is split across pages. MeasureString returns in n the
        ' characters that fit in pw by ph and in f the lines filled. Mid counts from 1, so
        ' PrintedChars + 1 is the first character not yet printed.
        Dim SF As New System.Drawing.StringFormat(Drawing.StringFormatFlags.LineLimit)

        '印字する文字列の長さを測定
        e.Graphics.MeasureString(Mid(DataArea.PrintData, PrintedChars + 1), printFont, _
            New SizeF(pw, ph), SF, n, f)

        '実際の印字処理
        e.Graphics.DrawString(Mid(DataArea.PrintData, PrintedChars + 1), _
            printFont, Brushes.Black, area, SF)
        '印刷済みの文字数を足しておく
        PrintedChars = PrintedChars + n

        'まだ文字が残っていれば、次のページへ
        If PrintedChars < DataArea.PrintData.Length Then
            ' More text remains, so the print system raises PrintPage again, starting at the new
            ' PrintedChars.
            e.HasMorePages = True
        Else
            '印刷の終了
            e.HasMorePages = False
            ' The offset is reset so a later print or preview starts again from the first
            ' character.
            PrintedChars = 0
        End If
        ' The font and format are created for each page and disposed here each time.
        printFont.Dispose()
        SF.Dispose()


    End Sub
#End Region

    ''' <summary>
    ''' Shows the version form modally, then closes its default instance.
    ''' </summary>
    Private Sub バージョン情報ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        frmVersion.ShowDialog()
        frmVersion.Close()
    End Sub

    Private Sub EpmConsokePremiumのヘルプCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EpmConsokePremiumのヘルプCToolStripMenuItem.Click
        ' Opens the help file in the application folder through WinHelpByStr, passing the form's
        ' window handle.
        WinHelpByStr(Me.Handle.ToInt32, My.Application.Info.DirectoryPath & "\epmConsolePremium.HLP", 11, "")
    End Sub

    ''' <summary>
    ''' Offers to refresh the database copy once more than DataArea.DBIntvl minutes have passed
    ''' since CopyTime. With DBIntvl 30, any call later than CopyTime plus 30 minutes asks the
    ''' question. Answering No keeps the old copy; a missing source after Yes ends the process.
    ''' </summary>
    Private Sub TimeDiffCheck()

        Dim dtime1 As DateTime

        dtime1 = DataArea.CopyTime.AddMinutes(DataArea.DBIntvl)

        ' The comparison is strict, so a call exactly at CopyTime plus DBIntvl does not ask.
        If dtime1 < Now Then
            If MsgBox("データベースを読み込んでから" & DataArea.DBIntvl.ToString & "分以上経過しました。再度読み込みますか？", MsgBoxStyle.YesNo, "epmConsolePremium") = MsgBoxResult.Yes Then
                If Not DBCopy() Then
                    MsgBox("データベースが見つかりません。処理を終了します。", MsgBoxStyle.OkOnly, "epmConsolePremium")
                    End
                End If
            End If

        End If

    End Sub
End Class
