Imports System.IO

''' <summary>
''' Drives the contact list screen, opened from the start screen, over a contacts store that each
''' test writes, checking its rows, View Contact, Save and Restore. Each test queues its dialog
''' replies with Answer in the order the screens open them, then checks the titles kept in Asked. A
''' row reads Yes when its store line has a ringtone after the tab, and No otherwise.
''' </summary>
Public Class ContactListTests

    <Fact>
    Public Sub ListShowsLoadingThenEachContactAndRefreshRebuildsIt()
        UiDriver.Run("Adams, Jane" & vbTab & "/tones/a.mp3" & vbLf & "Baker, Tom" & vbLf,
            Sub(main)
                main.btnRingtones.PerformClick()
                Dim list As KeepMyTones.frmRingtones = Shown(Of KeepMyTones.frmRingtones)()
                ' Checked before Loaded waits, while the list still holds only the placeholder row
                ' that its timer later replaces.
                Assert.Equal("Loading...", list.lvContacts.Items(0).Text)
                Loaded(list)
                Assert.Equal({"Adams, Jane=Yes", "Baker, Tom=No"}, Rows(list))
                ' The store is rewritten after loading, so the refresh must rebuild from the file
                ' as it now stands: Jane loses her tone, Tom gains one and Clark appears as a
                ' third row.
                TestFile("contacts.txt", "Adams, Jane", "Baker, Tom" & vbTab & "/tones/b.wma", "Clark, Ann")
                list.MenuItem9.PerformClick()
                Assert.Equal({"Adams, Jane=No", "Baker, Tom=Yes", "Clark, Ann=No"}, Rows(list))
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewContactNeedsASelectionAndShowsTheRingtone()
        UiDriver.Run("Adams, Jane" & vbTab & "/tones/a.mp3" & vbLf & "Baker, Tom" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                ' No replies are queued, so the warning raised by an empty selection is closed and
                ' only its title is recorded.
                Answer()
                list.MenuItem7.PerformClick()
                Assert.Equal({"Select Contact"}, Asked)
                list.lvContacts.Items(0).Selected = True
                list.MenuItem7.PerformClick()
                Dim contact As KeepMyTones.frmContact = Shown(Of KeepMyTones.frmContact)()
                Assert.Equal("Adams, Jane", contact.lblContact.Text)
                Assert.Equal("/tones/a.mp3", contact.lblRingtone.Text)
                list.lvContacts.Items(0).Selected = False
                list.lvContacts.Items(1).Selected = True
                list.MenuItem7.PerformClick()
                contact = Shown(Of KeepMyTones.frmContact)()
                ' A contact with nothing after the tab shows this label and cannot be played.
                Assert.Equal("No Ringtone", contact.lblRingtone.Text)
                Assert.False(contact.btnPlay.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheHeaderAndEachRingtoneAndCancelWritesNothing()
        UiDriver.Run("Adams, Jane" & vbTab & "/tones/a.mp3" & vbLf & "Baker, Tom" & vbLf & "Clark, Ann" & vbTab & "/tones/c.wma" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                ' Cancel closes the Save As dialog and OK dismisses the Canceled message; the
                ' folder still holds only contacts.txt, so nothing was written.
                Answer("Cancel", "OK")
                list.MenuItem3.PerformClick()
                Assert.Equal({"Save As", "Canceled"}, Asked)
                Assert.Equal(1, Directory.GetFiles(Folder).Length)

                Dim backup As String = Path.Combine(Folder, "backup.xml")
                Answer(backup, "OK")
                list.MenuItem3.PerformClick()
                Dim lines() As String = File.ReadAllLines(backup)
                ' The backup has five header lines plus one name~path line for each contact with a
                ' ringtone, so Tom, who has none, is left out.
                Assert.Equal(7, lines.Length)
                Assert.Equal("########## melreRel2 KeepMyTones - Ringtones  ###########", lines(3))
                Assert.All(lines.Take(5), Sub(l) Assert.StartsWith("#", l))
                Assert.Equal({"Adams, Jane~/tones/a.mp3", "Clark, Ann~/tones/c.wma"}, lines.Skip(5))

                ' The dialog still holds the earlier file name when this Cancel is pressed.
                File.Delete(backup)
                ' A file name is still left in the dialog, yet Cancel must stop the write, so the
                ' deleted backup stays absent.
                Answer("Cancel", "OK")
                list.MenuItem3.PerformClick()
                Assert.Equal("Canceled", Asked.Last())
                Assert.False(File.Exists(backup))
            End Sub)
    End Sub

    <Fact>
    Public Sub RestoreRefusesAnotherFileAndAppliesABackupLoggingMissingTonesAndCancelChangesNothing()
        UiDriver.Run("Adams, Jane" & vbLf & "Baker, Tom" & vbTab & "/tones/b.wma" & vbLf,
            Sub(main)
                Dim list As KeepMyTones.frmRingtones = ContactList(main)
                Dim tone As String = TestFile("a.mp3", "tone")
                Dim other As String = TestFile("other.xml", "# one header line", "Adams, Jane~" & tone)
                ' The first OK answers the prompt before the open dialog, the path is typed into
                ' that dialog, and the last OK dismisses Wrong File. The store stays untouched
                ' because this file lacks the header on its fourth line.
                Answer("OK", other, "OK")
                list.MenuItem4.PerformClick()
                Assert.Equal("Wrong File", Asked.Last())
                Assert.Equal("Adams, Jane", File.ReadAllLines(Path.Combine(Folder, "contacts.txt"))(0))

                ' The header is on the fourth line, where Save writes it. These names differ in
                ' case from the store yet still match, and Tom's tone file does not exist.
                Dim backup As String = TestFile("backup.xml", "#", "#", "#", "########## melreRel2 KeepMyTones - Ringtones  ###########", "#",
                                                "ADAMS, JANE~" & tone, "baker, tom~/tones/gone.wma")
                Answer("OK", backup, "OK")
                list.MenuItem4.PerformClick()
                Assert.Equal("Successful with Errors", Asked.Last())
                ' Jane gets the tone that exists. Tom's missing tone clears his ringtone rather
                ' than keeping his old path, and the miss is logged beside the program's assembly.
                Assert.Equal({"Adams, Jane" & vbTab & tone, "Baker, Tom" & vbTab}, File.ReadAllLines(Path.Combine(Folder, "contacts.txt")))
                Dim log As String = Path.Combine(Path.GetDirectoryName(GetType(KeepMyTones.frmRingtones).Assembly.Location), "ErrorLog.txt")
                Assert.Contains("baker, tom~Missing: /tones/gone.wma", File.ReadAllText(log))
                Assert.Equal({"Adams, Jane=Yes", "Baker, Tom=No"}, Rows(list))

                TestFile("contacts.txt", "Adams, Jane", "Baker, Tom")
                ' OK answers the prompt, Cancel closes the open dialog and OK dismisses Canceled;
                ' the store must come back unchanged.
                Answer("OK", "Cancel", "OK")
                list.MenuItem4.PerformClick()
                Assert.Equal("Canceled", Asked.Last())
                Assert.Equal({"Adams, Jane", "Baker, Tom"}, File.ReadAllLines(Path.Combine(Folder, "contacts.txt")))
            End Sub)
    End Sub

End Class
