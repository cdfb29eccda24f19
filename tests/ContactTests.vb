Imports System.IO

''' <summary>
''' Exercises the contact screen opened from the list: choosing, refusing and removing a ringtone,
''' and playing both kinds of tone file. Store reads back the first line of contacts.txt, so a test
''' can see what the screen wrote there. The sound log that Run points to records each playback
''' call.
''' </summary>
Public Class ContactTests

    ''' <summary>frmContact as the list's View Contact opens it for the contact on that row.</summary>
    Private Shared Function View(ByVal list As KeepMyTones.frmRingtones, ByVal row As Integer) As KeepMyTones.frmContact
        ' Clearing first leaves only the given row selected when View Contact opens the screen.
        list.lvContacts.SelectedItems.Clear()
        list.lvContacts.Items(row).Selected = True
        list.MenuItem7.PerformClick()
        Return Shown(Of KeepMyTones.frmContact)()
    End Function

    Private Shared Function Store() As String
        Return File.ReadAllLines(Path.Combine(Folder, "contacts.txt"))(0)
    End Function

    <Fact>
    Public Sub BrowseSetsTheRingtoneRefusingAMissingFileAndRemoveClearsIt()
        UiDriver.Run("Baker, Tom" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                Dim contact As KeepMyTones.frmContact = View(list, 0)
                ' The dialog's own check is turned off, so that the program's check is what refuses
                ' the missing file.
                contact.ofdBrowseRingtone.CheckFileExists = False
                ' The open dialog takes the missing path, a message titled KeepMyTones follows,
                ' and the store line stays as it was.
                Answer(Path.Combine(Folder, "missing.mp3"), "OK")
                contact.btnBrowseRingtone.PerformClick()
                Assert.Equal({"Open", "KeepMyTones"}, Asked)
                Assert.Equal("Baker, Tom", Store())

                Dim tone As String = TestFile("ring.mp3", "tone")
                ' An existing file needs only its path and raises no message; the store line gains
                ' a tab and that path.
                Answer(tone)
                contact.btnBrowseRingtone.PerformClick()
                Assert.Equal("Baker, Tom" & vbTab & tone, Store())
                Assert.Equal(tone, contact.lblRingtone.Text)
                list.MenuItem9.PerformClick()
                Assert.Equal({"Baker, Tom=Yes"}, Rows(list))

                ' Remove asks once, and after OK the store keeps the name and its tab with an
                ' empty ringtone.
                Answer("OK")
                contact.btnRemoveRingtone.PerformClick()
                Assert.Equal("Baker, Tom" & vbTab, Store())
                ' This label differs from the No Ringtone shown when a contact without a tone is
                ' opened.
                Assert.Equal("No Ringtone Selected", contact.lblRingtone.Text)

                contact.MenuItem1.PerformClick()
                WaitFor(Function() contact.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub PlayAndStopPlayTheMp3WithFmodAndTheWmaWithTheShell()
        UiDriver.Run("",
            Sub(main)
                Dim mp3 As String = TestFile("ring.mp3", "tone")
                Dim wma As String = TestFile("chime.wma", "tone")
                ' The store is written after Run starts, so that its ringtones point at real files
                ' in the test folder.
                TestFile("contacts.txt", "Adams, Jane" & vbTab & mp3, "Clark, Ann" & vbTab & wma)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                For row As Integer = 0 To 1
                    Dim contact As KeepMyTones.frmContact = View(list, row)
                    contact.btnPlay.PerformClick()
                    contact.btnStop.PerformClick()
                    contact.Close()
                Next
                ' The mp3 goes through one sound path that initialises, opens, plays, stops and
                ' closes; the wma goes through the shell's path, and the calls are logged in that
                ' order.
                Assert.Equal({"fmodce: init 44100 Hz, 16 channels",
                              "fmodce: open " & mp3 & " (5 bytes) as 1",
                              "fmodce: play " & mp3 & " from 0 on channel 0",
                              "fmodce: stop " & mp3,
                              "fmodce: close",
                              "aygshell: open " & wma & " (5 bytes) as 1",
                              "aygshell: play " & wma,
                              "aygshell: stop " & wma,
                              "aygshell: close " & wma},
                             File.ReadAllLines(Path.Combine(Folder, "sound.log")))
            End Sub)
    End Sub

End Class
