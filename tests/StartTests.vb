''' <summary>The start: the trial window in front of the main window, and the key window behind Enter Key.</summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub FirstStartOpensTheTrialWindowAndStoresTheEncryptedInstallDate()
        Run(Sub()
                ' Run starts the steps only after the trial window has loaded, so it is visible
                ' here without any click.
                Assert.True(Strt.ofrmRegister.Visible)
                ' The full 15 days remain because the install date was just stored as today.
                Assert.Equal("15 day(s) remaining in trial.", Part(Of Label)(Strt.ofrmRegister, "Label3").Text)
            End Sub)
        ' StoredDate runs the trial window's own Encrypt over today's MM/dd/yyyy text, so equality
        ' shows the install date went through that encryption.
        Assert.Equal(StoredDate(Today), Setting("Registration", "Installation"))
        Assert.NotEqual(Format(Today, "MM/dd/yyyy"), Setting("Registration", "Installation"))
    End Sub

    <Fact>
    Public Sub LaterStartCountsTheDaysSinceTheStoredDate()
        ' Days within this month, which the trial's month-times-31 count takes exactly.
        Dim days = Math.Min(3, Today.Day - 1)
        ' The date is stored before the program starts, so the trial window reads it on load. On
        ' the 10th, days is 3; on the 1st, it is 0.
        SaveSetting(App, "Registration", "Installation", StoredDate(Today.AddDays(-days)))
        ' On the 10th, this expects "12 day(s) remaining in trial."
        Run(Sub() Assert.Equal(15 - days & " day(s) remaining in trial.", Part(Of Label)(Strt.ofrmRegister, "Label3").Text))
    End Sub

    <Theory>
    <InlineData(-1, "Your trial period has expired, please visit http:\\www.shop-vendor.example to purchase this product")>
    <InlineData(1, "Something is wrong with Current Time vs. Install Time.  Please check your system clock and try again")>
    Public Sub AnInstallDateOutsideTheTrialEndsTheProgramWithItsMessage(ByVal years As Integer, ByVal message As String)
        ' One year back lies past the trial, and one year ahead lies after today; each is refused
        ' with its own message.
        SaveSetting(App, "Registration", "Installation", StoredDate(Today.AddYears(years)))
        Dim ran = False
        ' The steps never run, because the program ends before the trial window loads.
        Run(Sub() ran = True)
        ' Shown is filled by Run's dialog timer even without a Dialogs call.
        Assert.Equal({message}, Shown)
        Assert.False(ran)
        Assert.False(Strt.ofrmMain.Visible)
    End Sub

    <Fact>
    Public Sub ContinueWaitsForTheFullProgressBarThenOpensTheMainWindow()
        Run(Sub()
                Dim cont = Part(Of Button)(Strt.ofrmRegister, "cmdContinue")
                Dim progress = Part(Of ProgressBar)(Strt.ofrmRegister, "ProgressBar1")
                ' The button starts disabled and is enabled once the progress bar reaches its
                ' maximum.
                Assert.False(cont.Enabled)
                WaitFor(Function() cont.Enabled)
                Assert.Equal(progress.Maximum, progress.Value)
                cont.PerformClick()
                Assert.True(Strt.ofrmMain.Visible)
                Assert.False(Strt.ofrmRegister.Visible)
            End Sub)
    End Sub

    <Theory>
    <InlineData("", "Check to ensure you entered a user and password and try again")>
    <InlineData("00000-00000-00000-00000", "Invalid Key Entered")>
    Public Sub ValidateKeyRefusesAnEmptyOrWrongKeyAndReturnsToTheTrialWindow(ByVal key As String, ByVal message As String)
        Run(Sub()
                Part(Of Button)(Strt.ofrmRegister, "cmdEnterKey").PerformClick()
                Assert.True(Strt.ofrmKey.Visible)
                Assert.False(Strt.ofrmRegister.Visible)
                Part(Of TextBox)(Strt.ofrmKey, "txtUser").Text = "Jane"
                Part(Of TextBox)(Strt.ofrmKey, "txtKey").Text = key
                ' Button1 is the key window's validate button, bound as a delegate so Dialogs can
                ' collect the message it raises.
                Assert.Equal({message}, Dialogs(AddressOf Part(Of Button)(Strt.ofrmKey, "Button1").PerformClick))
                Assert.True(Strt.ofrmRegister.Visible)
                Assert.False(Strt.ofrmKey.Visible)
                Assert.False(Strt.ofrmMain.Visible)
            End Sub)
        ' A refused key leaves no name or key in the store.
        Assert.Equal("", Setting("Registration", "Reg_Name"))
        Assert.Equal("", Setting("Registration", "Reg_Key"))
    End Sub

    <Fact>
    Public Sub CancelEndsTheProgram()
        Run(Sub()
                Part(Of Button)(Strt.ofrmRegister, "cmdCancel").PerformClick()
                Assert.True(Strt.ofrmRegister.IsDisposed)
            End Sub)
    End Sub
End Class
