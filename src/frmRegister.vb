''' <summary>
''' Trial-gate form that records an encoded install date in the settings store on first run,
''' measures elapsed days against it on each load, and exits when the trial is over or the clock
''' went backwards. Otherwise it shows the days left and keeps Continue disabled until a timer fills
''' the progress bar, after which the shared main form is shown. Encrypt and Decrypt are an inverse
''' pair of keyed character shifts, used here only for the stored date.
''' </summary>
Public Class frmRegister

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Register_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Installday As Long
        Dim Installmonth As Long
        Dim InstallYear As Long
        Dim CurrentDay As Long
        Dim CurrentMonth As Long
        Dim CurrentYear As Long
        Dim CurrentDate As String
        Dim Currentvalue As Long
        Dim Installvalue As Long
        Dim Dir_without_key As String
        Dim intsetting As Object, Intstore As String
        ' The install date is stored after passing through Encrypt, so a later load must read it
        ' back through Decrypt with the same password.
        intsetting = GetSetting("Task List-Basic", "Registration", "Installation", "xxx")

        If intsetting <> "xxx" Then
            Intstore = Decrypt(intsetting, "TaskList")
        Else
            Intstore = Format(Now, "MM/dd/yyyy")
            Dir_without_key = Encrypt(Intstore, "TaskList")
            SaveSetting("Task List-Basic", "Registration", "Installation", Dir_without_key)
        End If
        ' In MM/dd/yyyy the first two characters are the month, scaled by 31, and the year is
        ' scaled by 365, giving a rough day count; for example, month 1 day 31 gives 62 and month
        ' 2 day 1 gives 63, one day apart.
        Installday = CDbl(Microsoft.VisualBasic.Left(Intstore, 2)) * 31
        Installmonth = CLng(Microsoft.VisualBasic.Mid(Intstore, 4, 2))
        InstallYear = CDbl(Microsoft.VisualBasic.Right(Intstore, 4)) * 365
        CurrentDate = Format(Now, "MM/dd/yyyy")
        CurrentDay = CDbl(Microsoft.VisualBasic.Left(CurrentDate, 2)) * 31
        CurrentMonth = CLng(Microsoft.VisualBasic.Mid(CurrentDate, 4, 2))
        CurrentYear = CDbl(Microsoft.VisualBasic.Right(CurrentDate, 4)) * 365
        Currentvalue = CurrentDay + CurrentMonth + CurrentYear
        Installvalue = Installday + Installmonth + InstallYear
        Dim DayDif As Long
        DayDif = Currentvalue - Installvalue

        ' More than 15 counted days ends the trial, while a difference of exactly 15 still passes.
        If DayDif > 15 Then
            MsgBox("Your trial period has expired, please visit http:\\www.shop-vendor.example to purchase this product", 0 + 0, Nothing)
            Application.Exit()
        End If

        If DayDif < 0 Then
            MsgBox("Something is wrong with Current Time vs. Install Time.  Please check your system clock and try again", 0 + 0, Nothing)
            Application.Exit()
        End If

        Label3.Text = CStr(15 - DayDif) & " day(s) remaining in trial."
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = 30
        cmdContinue.Enabled = False
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.ProgressBar1.Value += 1
        ' Stopping the timer at Maximum keeps the next tick from pushing Value past it, which the
        ' progress bar would reject.
        If ProgressBar1.Value = ProgressBar1.Maximum Then
            cmdContinue.Enabled = True
            Timer1.Enabled = False
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Application.Exit()
    End Sub
    Private Sub cmdEnterKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnterKey.Click
        Strt.ofrmRegister.Hide()
        Strt.ofrmKey.Show()
    End Sub
    Private Sub cmdBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuyNow.Click
        Dim startInfo As New ProcessStartInfo()
        startInfo.UseShellExecute = True
        startInfo.FileName = "http://www.shop-vendor.example/buyitnow.php"
        Process.Start(startInfo)
    End Sub
    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        ' This form was passed to Application.Run, so it is hidden rather than closed, because
        ' closing it would end the message loop and the program.
        Strt.ofrmMain.Show()
        Strt.ofrmRegister.Hide()
    End Sub
    Private Function Encrypt(ByVal strText As String, ByVal strPwd As String)
        Dim i As Integer, j As Integer, strBuff As String, iAsc As Integer
        strPwd = UCase(strPwd)
        If Len(strPwd) = 0 Then
            strBuff = strText
        Else
            j = 1
            For i = 1 To Len(strText)
                iAsc = Asc(Mid(strText, i, 1))
                ' Each character is shifted by one password character, with the index starting at
                ' the password's second character and wrapping, so with an eight-character
                ' password i = 8 uses the first.
                iAsc = iAsc + Asc(Mid(strPwd, (i Mod Len(strPwd)) + 1, 1))
                strBuff = strBuff & Chr(iAsc And 255)
            Next i
        End If
        Encrypt = strBuff
    End Function
    Private Function Decrypt(ByVal strText As String, ByVal strPwd As String)
        Dim i As Integer, j As Integer, strBuff As String, iAsc As Integer
        strPwd = UCase(strPwd)
        If Len(strPwd) = 0 Then
            strBuff = strText
        Else
            j = 1
            For i = 1 To Len(strText)
                iAsc = Asc(Mid(strText, i, 1))
                iAsc = iAsc - Asc(Mid(strPwd, (i Mod Len(strPwd)) + 1, 1))
                ' Masking with 255 wraps negative differences, so this undoes Encrypt for
                ' character codes below 256.
                strBuff = strBuff & Chr(iAsc And 255)
            Next i
        End If
        Decrypt = strBuff
    End Function
End Class
