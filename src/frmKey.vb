Public Class frmKey

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds a four-block serial from the username, so keys sent to buyers only verify if made
    ''' with the same formula and the factors 100, 200, 300 and 400 passed below.
    ''' </summary>
    Public Function KeyGen(ByVal username As String, ByVal factor1 As Object, ByVal factor2 As Object, ByVal factor3 As Object, ByVal factor4 As Object) As String
        'This is the key generator code for Task List-Basic
        'The sent keys are generated from a seperate program just like this one, so
        'we can generate on here and authenticate against the user's entered serial key

        Dim nLen As Object, e1, e4, e2, e3 As Object, e5, e6, e7, e8 As Object

        ' Asc fails on an empty string, so username must not be empty; the click handler checks
        ' this first.
        nLen = Len(username)

        e1 = Asc(Microsoft.VisualBasic.Left(username, 1))                           'First letter of name
        e4 = Asc(Microsoft.VisualBasic.Right(username, 1))                          'Last letter of name
        ' CInt rounds halves to even, so a 5-letter name uses 2 characters and a 7-letter name
        ' uses 4.
        e2 = Asc(Microsoft.VisualBasic.Left(username, CInt(nLen / 2)))              'First letter of first half of name
        e3 = Asc(Microsoft.VisualBasic.Right(username, CInt(nLen / 2)))             'First letter of second half of name

        ' Blocks one and three keep the last five hex digits, blocks two and four the first five.
        e5 = Microsoft.VisualBasic.Right(Hex$(((e1 * e4)) + (((e2 + e3)) * ((factor1)) * 100)), 5) 'Last 5 digits of first block
        e6 = Microsoft.VisualBasic.Left(Hex$(((e4 * e3)) + (((e1 + e4)) * ((factor2)) * 100)), 5) 'First 5 digits of second block
        e7 = Microsoft.VisualBasic.Right(Hex$(((e1 * e2)) + (((e4 + e3)) * ((factor3)) * 100)), 5)    'Last 5 digits of third block
        e8 = Microsoft.VisualBasic.Left(Hex$(((e4 * e3)) + (((e2 + e1)) * ((factor4)) * 100)), 5)  'First 5 digits of fourth block

        KeyGen = e5 + "-" + e6 + "-" + e7 + "-" + e8

    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If txtUser.Text = "" Or txtKey.Text = "" Then
            MsgBox("Check to ensure you entered a user and password and try again")
            Strt.ofrmRegister.Show()
            Strt.ofrmKey.Hide()
            Exit Sub
        End If


        Dim privKey As String
        privKey = KeyGen(txtUser.Text, 100, 200, 300, 400)

        If txtKey.Text = privKey Then
            MsgBox("Key Verified!  All Registration Messages have now been removed.  Enjoy Task List Basic.")
            SaveSetting("Task List-Basic", "Registration", "Reg_Name", txtUser.Text)
            SaveSetting("Task List-Basic", "Registration", "Reg_Key", txtKey.Text)
            Strt.ofrmMain.Show()
            Strt.ofrmRegister.Hide()
        Else
            MsgBox("Invalid Key Entered")
            Strt.ofrmKey.Hide()
            Strt.ofrmRegister.Show()
        End If

    End Sub


End Class
