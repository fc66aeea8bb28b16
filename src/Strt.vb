''' <summary>
''' Entry point that reads the stored name and key from the per-user settings store, recomputes the
''' expected key, and runs the main form on a match or the registration form otherwise.
''' </summary>
Public Class Strt
    Public Shared ofrmKey As New frmKey
    Public Shared ofrmMain As New frmMain
    Public Shared ofrmRegister As New frmRegister
    <STAThread()> Public Shared Sub main()
        Dim keystring As String
        Dim key As String
        Dim uname As String
        uname = GetSetting("Task List-Basic", "Registration", "Reg_Name", "xxx")
        key = GetSetting("Task List-Basic", "Registration", "Reg_Key", "xxx")
        ' A stored key compares equal only if it was made with these same four multipliers.
        keystring = KeyGen(uname, 100, 200, 300, 400)

        If key = keystring Then
            Application.Run(ofrmMain)
        Else
            Application.Run(ofrmRegister)
        End If
    End Sub
End Class
