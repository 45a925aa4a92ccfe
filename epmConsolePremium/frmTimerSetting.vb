''' <summary>
''' The hour, weekday and years that epmTimer reads. cbDay's index is the stored weekday: 0 every
''' day, 1 Sunday to 7 Saturday, as epmTimer compares it with DayOfWeek + 1.
''' </summary>
Public Class frmTimerSetting

    ''' <summary>
    ''' As in epmTimer, one missing value puts all three back to 3 o'clock, Monday, two years.
    ''' </summary>
    Private Sub frmTimerSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TimerTime As String = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerTime")
        Dim TimerDay As String = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerDay")
        Dim TimerYear As String = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerYear")

        If TimerTime = "" Or TimerDay = "" Or TimerYear = "" Then
            TimerTime = "3"
            TimerDay = "2"
            TimerYear = "2"
        End If
        nudTime.Value = Integer.Parse(TimerTime)
        cbDay.SelectedIndex = Integer.Parse(TimerDay)
        nudYear.Value = Integer.Parse(TimerYear)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerTime", nudTime.Value.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerDay", cbDay.SelectedIndex.ToString)
        RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", "RegTimerYear", nudYear.Value.ToString)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
