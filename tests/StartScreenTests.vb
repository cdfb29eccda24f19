''' <summary>
''' Checks that each start-screen button or menu item hides the start screen and opens its own
''' screen, that Back on About and Sounds brings the start screen back, and that quitting asks Exit?
''' once per try.
''' </summary>
Public Class StartScreenTests

    <Fact>
    Public Sub RingtoneSettingsOpensTheContactListAndHidesTheStartScreen()
        UiDriver.Run("Adams, Jane" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                Assert.True(list.Visible)
                Assert.False(main.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionAndBackReturns()
        UiDriver.Run("",
            Sub(main)
                main.MenuItem3.PerformClick()
                Dim about As KeepMyTones.frmAbout = Shown(Of KeepMyTones.frmAbout)()
                Assert.False(main.Visible)
                Assert.Equal("KeepMyTones", about.lblName.Text)
                Assert.StartsWith("Version ", about.lblVersion.Text)
                about.MenuItem1.PerformClick()
                ' Back shows the start screen and then closes About, so the wait covers both.
                WaitFor(Function() main.Visible AndAlso about.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub SoundsSettingsOpensAndBackReturns()
        UiDriver.Run("",
            Sub(main)
                main.btnNotifications.PerformClick()
                Dim sounds As KeepMyTones.frmSounds = Shown(Of KeepMyTones.frmSounds)()
                Assert.False(main.Visible)
                sounds.MenuItem1.PerformClick()
                WaitFor(Function() main.Visible AndAlso sounds.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartScreenExitOrCloseAnsweredNoStaysAndYesOnceQuits()
        UiDriver.Run("",
            Sub(main)
                ' No to the exit menu item and No to Close keep the screen up. Yes on the second
                ' menu try quits, so the last No is never used.
                Answer("No", "No", "Yes", "No")
                main.MenuItem1.PerformClick()
                Assert.True(main.Visible)
                main.Close()
                Assert.True(main.Visible)
                main.MenuItem1.PerformClick()
                WaitFor(Function() main.IsDisposed)
            End Sub)
        ' Checked after Run joins the thread; three prompts show that the quitting try asked only
        ' once.
        Assert.Equal({"Exit?", "Exit?", "Exit?"}, Asked)
    End Sub

    <Fact>
    Public Sub ListExitAnsweredYesOnceQuits()
        UiDriver.Run("Adams, Jane" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                ' Yes quits at once, and the single Exit? in Asked shows that no second prompt
                ' came while both screens closed.
                Answer("Yes", "No")
                list.MenuItem5.PerformClick()
                WaitFor(Function() main.IsDisposed AndAlso list.IsDisposed)
            End Sub)
        Assert.Equal({"Exit?"}, Asked)
    End Sub

End Class
