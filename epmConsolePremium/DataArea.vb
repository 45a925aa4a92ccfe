''' <summary>
''' What frmConsolePremium keeps between its handlers: the user and printer tables (1-based), the
''' sums, the chosen period and what was last calculated for print, preview and CSV.
''' </summary>
Module DataArea

    ''' <summary>
    ''' One row of UserTable, filled from index 1, so the second user read from the database (suzuki
    ''' in the tests) sits at UserTable(2).
    ''' </summary>
    Public Structure UserInfo
        Public UserID As Integer
        Public UserName As String
        Public SectionID As Integer
        Public UserRealName As String
        Public TergetLevelID As Integer
        Public TargetLevelName As String
    End Structure

    ''' <summary>
    ''' ParentPrinterID is 0 for a group's own printer and the group's PrinterID for a child
    ''' printer, as with PRN-A2 under 10 in the tests.
    ''' </summary>
    Public Structure PrinterInfo
        Public PrinterID As Integer
        Public PrinterName As String
        Public ParentPrinterID As Integer
        Public GroupPrinterID As Integer
        Public CommonPrinterName As String
    End Structure

    Public DBPath As String
    Public DBPathORG As String
    Public CopyTime As Date
    Public DBIntvl As Integer

    Public UserCount As Integer
    Public UserTable() As UserInfo
    Public UserTableWk As UserInfo
    Public PrinterCount As Integer
    Public PrinterTable() As PrinterInfo
    Public PrinterTableWk As PrinterInfo
    Public ParentPrinterCount As Integer
    ''' <summary>
    ''' Holds the groups alone: of the tests' three printers, one a child, only 総務 and 営業 are here,
    ''' from index 1.
    ''' </summary>
    Public ParentPrinterTable() As PrinterInfo
    Public ComputerNameCount As Integer
    Public ComputerNameTable() As String
    Public ComputerNameGetFlag As Boolean

    Public PrintPaperSumTable(,) As Long
    Public ParentPrintPaperSumTable(,) As Long
    ''' <summary>
    ''' VB upper bounds are inclusive, so this table is 14 rows by 3 columns.
    ''' </summary>
    Public YSumTable(13, 2) As Long

    ''' <summary>
    ''' CB1's index, where index n covers n + 1 months ending at DispToY/DispToM: index 5 ending
    ''' March 2023 starts October 2022.
    ''' </summary>
    Public DispIndex As Integer
    Public DispToY As Integer
    Public DispToM As Integer
    Public DispFromY As Integer
    Public DispFromM As Integer
    Public CalcY As Integer
    Public CalcM As Integer
    Public ChozenUserNo As Integer
    Public ChozenComputerNo As Integer

    Public DispData As Integer
    ''' <summary>
    ''' After the user×printer tab is recalculated and previewed, it begins with the title
    ''' ユーザ別×プリンタ別.
    ''' </summary>
    Public PrintData As String = ""
    Public SelectName As String
    Public PrintUserNo As Integer
    Public PrintComputerNo As Integer
    ''' <summary>
    ''' Row counts of the last calculation: two users give UPcntFP = 2, and two computers give
    ''' CPcntFP = 2.
    ''' </summary>
    Public UPcntFP As Integer
    Public CPcntFP As Integer
    Public UcntFP As Integer
    Public CcntFP As Integer
    ''' <summary>
    ''' Two further copies of the period fields above, the FP1 set and the FP2 set, kept apart from
    ''' the live values.
    ''' </summary>
    Public DispIndexFP1 As Integer
    Public DispFromYFP1 As Integer
    Public DispFromMFP1 As Integer
    Public DispToYFP1 As Integer
    Public DispToMFP1 As Integer
    Public DispIndexFP2 As Integer
    Public DispFromYFP2 As Integer
    Public DispFromMFP2 As Integer
    Public DispToYFP2 As Integer
    Public DispToMFP2 As Integer
    Public CalcYFP1 As Integer
    Public CalcMFP1 As Integer
    Public CalcYFP2 As Integer
    Public CalcMFP2 As Integer

End Module
