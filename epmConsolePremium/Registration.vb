''' <summary>
''' Decides whether the program may run, either through a stored registration or within a 30-day
''' trial. RegCheck reads a hidden install date from the registry, writing today's date there on
''' first run. It then checks stored credentials with PwdCheck, which rebuilds the expected code
''' through Crypt. When credentials are missing or fail, it may open the password dialog through
''' PwdSet. Otherwise it falls back to the trial-date test.
''' </summary>
Module Registration

    ''' <summary>
    ''' Returned by PwdSet once the password dialog closes; nothing in this module assigns it.
    ''' </summary>
    Public RegResult As Boolean
    Public Const RegInstallDateY As String = "IY"
    Public Const RegInstallDateM As String = "IM"
    Public Const RegInstallDateD As String = "ID"

    Public Const RegUserName As String = "UserName"
    Public Const RegX1 As String = "ScrollTop"
    Public Const RegY1 As String = "ScrollLeft"

    '戻り値：fasleは登録されていない場合の試用期間切れでも発生
    Public Function RegCheck(ByVal Sw As Boolean) As Boolean
        ' Defaults to True; only the credential branches and an expired trial change it.
        RegCheck = True

        '試用期間がまだ経過していないかのチェック****************************************************

        'レジストリから読込み（インストール日の読込み）
        Dim IY As String = ""
        Dim IM As String = ""
        Dim ID As String = ""
        Dim DiffDate As String = ""
        IY = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateY)
        IM = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateM)
        ID = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateD)
        ' If any of the three parts is missing, it counts as a first run and all three are
        ' rewritten.
        If IY = "" Or IM = "" Or ID = "" Then
            DiffDate = ""
        Else
            ' Each part is stored as a fixed constant minus the year, month or day, so subtracting
            ' from the same constant recovers a Y/M/D string.
            DiffDate = (35868 - Integer.Parse(IY)).ToString() & "/" & (23291 - Integer.Parse(IM)).ToString() & "/" & (10011 - Integer.Parse(ID)).ToString()
        End If

        '日付が記録されていない場合はインストールされたものとして、今日の日付をレジストリに記録
        If DiffDate = "" Then
            DiffDate = Now.Date.ToString()
            RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateY, (35868 - Now.Year).ToString())
            RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateM, (23291 - Now.Month).ToString())
            RegAccess.SetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegInstallDateD, (10011 - Now.Day).ToString())
        End If

        '解除パスワードがレジストリに記録されているかのチェック***************************************
        '記録されていない（レジストリとして意味のある値を示さない）場合はパスワード設定処理へ
        '記録されている場合は、
        '   記録されている解除パスワードのユーザー名をキーとして、暗号化方式により解除パスワードを生成
        '   生成したパスワードが記録されているパスワードと異なる場合はパスワードが損なわれているとしてパスワード設定処理へ
        Dim UserName As String = ""
        Dim X1 As String = ""
        Dim Y1 As String = ""
        Dim RegProgramSection As String = "SOFTWARE\EcoPrintManagement\ProgramSetting"
        ' Sw chooses which registry section supplies the credentials, and whether a failed or
        ' absent registration may prompt for a password.
        If Sw Then
            UserName = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegUserName)
        Else
            UserName = RegAccess.GetReg(RegProgramSection, RegUserName)
        End If
        If UserName <> "" Then
            If Sw Then
                X1 = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegX1)
                Y1 = RegAccess.GetReg("SOFTWARE\EcoPrintManagement\PremiumProgramSetting", RegY1)
            Else
                X1 = RegAccess.GetReg(RegProgramSection, RegX1)
                Y1 = RegAccess.GetReg(RegProgramSection, RegY1)
            End If
        End If

        ' X1 and Y1 are read only when UserName is present, so in practice this tests for a stored
        ' user name.
        If UserName <> "" Or X1 <> "" Or Y1 <> "" Then
            ' A valid registration returns True here and skips the trial test entirely.
            If Not PwdCheck(UserName, X1, Y1) Then
                MsgBox("パスワードが壊れています。" & vbCrLf & _
                        "恐れ入りますが再度パスワードを入力して登録下さい。")
                ' With Sw, a successful re-entry returns True; a cancelled or wrong entry falls
                ' through to the trial test.
                If Sw Then
                    RegCheck = PwdSet()
                    If RegCheck Then
                        Exit Function
                    End If
                Else
                    RegCheck = False
                    Exit Function
                End If
            Else
                Exit Function
            End If
        Else
            If Sw Then
                '＊＊＊引数にYESがあったらパスワード入力を行うために呼出す
                RegCheck = PwdSet()
                If RegCheck Then
                    Exit Function
                End If
            End If
        End If

        ' Parses either the rebuilt Y/M/D string or today's date written on first run.
        Dim BaseDate As Date = Date.Parse(DiffDate)
        ' Installed on Jan 1, the trial still holds on Jan 30 (Jan 31 > Jan 30) and expires on Jan
        ' 31.
        If BaseDate.AddDays(30).Date > Now.Date Then
            '試用期間内（この場合、以降は一切チェックしない）
            RegCheck = True
        Else
            '試用期間切れ
            MsgBox("試用期間が切れています。" & vbCrLf & _
                     "パスワードを入力して登録下さい。")
            RegCheck = False
        End If

    End Function

    '戻り値：正しい場合はtrueを返す
    Public Function PwdCheck(ByVal UserName As String, ByVal X1 As String, ByVal Y1 As String) As Boolean
        PwdCheck = False
        Dim User_NM, User_ID As String
        Dim F3X, F3Y, F4X, F4Y, Cnt, Last2D As Long
        User_NM = ""
        User_ID = ""
        Crypt(UserName, User_NM, User_ID, F3X, F3Y, F4X, F4Y, Cnt, Last2D)
        ' The stored ScrollTop and ScrollLeft values, joined, must equal the name code Crypt
        ' derives from the user name.
        If User_NM = X1 & Y1 Then
            PwdCheck = True
        End If

    End Function

    '戻り値：正しいパスワードが入力された場合にtrueが返る
    Public Function PwdSet() As Boolean
        ' Modal; the result comes from RegResult as it stands after the dialog returns.
        frmPwd.ShowDialog()
        frmPwd.Close()
        PwdSet = RegResult
    End Function

    Public Sub Crypt(ByVal Nyuryoku As String, _
                            ByRef User_NM As String, _
                           ByRef User_ID As String, ByRef F3X As Long, ByRef F3Y As Long, ByRef F4X As Long, ByRef F4Y As Long, ByRef cnt As Long, ByRef Last2D As Long)
        Dim F1, F2, F3 As String
        Dim Purigo(20) As Integer

        Purigo(1) = 63
        Purigo(2) = 44
        Purigo(3) = 1
        Purigo(4) = 35
        Purigo(5) = 54
        Purigo(6) = 86
        Purigo(7) = 89
        Purigo(8) = 65
        Purigo(9) = 26
        Purigo(10) = 97
        Purigo(11) = 42
        Purigo(12) = 77
        Purigo(13) = 94
        Purigo(14) = 23
        Purigo(15) = 80
        Purigo(16) = 8
        Purigo(17) = 51
        Purigo(18) = 82
        Purigo(19) = 25
        Purigo(20) = 53

        cnt = Len(Nyuryoku)

        ' Empty input leaves every ByRef output as the caller passed it.
        If cnt <= 0 Then
            Exit Sub
        End If

        F1 = Mid(Nyuryoku, 1, 1)
        F3 = F1
        ' A one-character name uses that character as both the first and the second.
        If cnt > 1 Then
            F3 = Mid(Nyuryoku, 2, 1)
        End If
        ' Each term is 0–898, so the result is 1–899, lifted to 100–999 when below 100; "AB" gives
        ' (66+65)\2+1 = 66, lifted to 166.
        F3X = ((AscW(F3) And &H7FFFFFFF) Mod 899 + (AscW(F1) And &H7FFFFFFF) Mod 899) \ 2 + 1
        If F3X < 100 Then
            F3X = F3X + 100
        End If

        F2 = Mid(Nyuryoku, cnt, 1)
        F3 = F2
        If cnt > 1 Then
            F3 = Mid(Nyuryoku, cnt - 1, 1)
        End If
        ' Same scheme from the last two characters with modulus 988, giving 100–988; "AB" also
        ' gives 166.
        F3Y = ((AscW(F2) And &H7FFFFFFF) Mod 988 + (AscW(F3) And &H7FFFFFFF) Mod 988) \ 2 + 1
        If F3Y < 100 Then
            F3Y = F3Y + 100
        End If

        ' Gives 1000–8999; F3X 166 gives 2490+1 = 2491.
        F4X = (F3X * 15) Mod 8999 + 1
        If F4X < 1000 Then
            F4X = F4X + 1000
        End If

        ' Gives 1000–9888; F3Y 166 gives 2158+1 = 2159.
        F4Y = (F3Y * 13) Mod 9888 + 1
        If F4Y < 1000 Then
            F4Y = F4Y + 1000
        End If

        ' cnt Mod 20 + 1 always indexes 1–20, so element 0 is never read.
        Last2D = Purigo(cnt Mod 20 + 1)
        ' F3Y is 100–988, so it fills the low three digits.
        Dim User_NM_Long As Long = (F3X * 100 + Last2D) * 1000 + F3Y
        User_NM = Format(User_NM_Long, "")
        ' F4X and F4Y are joined as two four-digit blocks, e.g. 2491 and 2159 give 24912159.
        Dim User_ID_Long As Long = F4X * 10000 + F4Y
        User_ID = Format(User_ID_Long, "")
    End Sub

End Module
