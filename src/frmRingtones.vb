' Lists the device's Pocket Outlook contacts, showing whether each has a ringtone, and backs up
' and restores those ringtone assignments through a plain text file. Loading is deferred: the Load
' handler shows a placeholder row and enables tmrDelay, and its first tick fills the list and
' builds the dataset. Saving writes a five-line "#" header and then one "name~ringtone path" line
' per contact that has a ringtone. Restoring reads the file twice. The first pass counts header
' and entry lines; the second matches each entry to a contact by trimmed, case-insensitive FileAs,
' writes the ringtone back and logs entries whose ringtone file no longer exists. Each of these
' operations opens its own OutlookSession in AppSession and disposes it at the end.
Imports Microsoft.WindowsMobile.PocketOutlook

Public Class frmRingtones

    ''' <summary>
    ''' Built by CreateDataSet as a set holding one empty two-column string table. No code in this
    ''' form adds rows to it; it is only cleared on refresh and disposed on exit.
    ''' </summary>
    Public dsContacts As DataSet
    ''' <summary>
    ''' Reused as the row being built on each pass of FillContactList, so after a fill it refers to
    ''' the last contact's row.
    ''' </summary>
    Public lviCon As ListViewItem

    ''' <summary>
    ''' Restore state: booError turns True when any entry names a ringtone file that no longer
    ''' exists, and strError collects a three-line header plus one line per such entry for
    ''' ErrorLog.txt.
    ''' </summary>
    Dim booError As Boolean = False
    Dim strError As String = ""

    ''' <summary>
    ''' Only a placeholder row is added here so the form can paint first; the slower contact
    ''' enumeration runs on the first tmrDelay tick.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lviLoading As New ListViewItem
        lviLoading.Text = "Loading..."
        lvContacts.Items.Add(lviLoading)
        tmrDelay.Enabled = True
    End Sub

    ''' <summary>
    ''' Each call replaces dsContacts with a new instance, so the table name and columns are the
    ''' same after every refresh.
    ''' </summary>
    Public Sub CreateDataSet()
        'Create Empty Dataset
        dsContacts = New DataSet

        'Create New Table to Store Contacts
        Dim dtContact As New DataTable("KeepMyTones")

        'Create Table Columns
        dtContact.Columns.Add("ContactName", Type.GetType("System.String"))
        dtContact.Columns.Add("ContactRingTone", Type.GetType("System.String"))

        'Add to Table dsContacts       
        dsContacts.Tables.Add(dtContact)


    End Sub

    ''' <summary>
    ''' Returns the folder of the running assembly's first module, which is the restore dialog's
    ''' starting folder and where ErrorLog.txt is written.
    ''' </summary>
    Private Function GetApplicationDirectory() As String
        GetApplicationDirectory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
    End Function

    ''' <summary>
    ''' Rebuilds the whole list with one row per contact: the text is FileAs and one subitem is
    ''' "Yes" or "No" for a non-empty ringtone. It runs at startup, after a restore and on refresh.
    ''' </summary>
    Public Sub FillContactList()
        Cursor.Current = Cursors.WaitCursor
        lvContacts.Items.Clear()

        AppSession = New OutlookSession()
        AppContact = AppSession.Contacts.Items

        Dim objCon As Contact
        For Each objCon In AppContact

            lviCon = New ListViewItem

            lviCon.Text = objCon.FileAs

            ' Reading RingTone can throw for a contact. That case is shown as "No" so that one
            ' contact cannot stop the rest of the list from loading.
            Try
                If objCon.RingTone <> "" Then
                    lviCon.SubItems.Add("Yes")
                Else
                    lviCon.SubItems.Add("No")
                End If
            Catch ex As Exception
                lviCon.SubItems.Add("No")
            End Try
            lvContacts.Items.Add(lviCon)

        Next

        AppSession.Dispose() 'clear session

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub LoadContactView()
        Try
            ' With nothing selected, SelectedIndices.Item(0) throws, and the catch turns that into
            ' the "select a contact" prompt. Otherwise ConName is set to the row's FileAs text
            ' before frmContact is shown.
            Dim SelectedCon As Integer = lvContacts.SelectedIndices.Item(0)
            ConName = lvContacts.Items(SelectedCon).Text
            Dim newFrm As New frmContact()
            newFrm.Show()
        Catch ex As Exception
            MsgBox("Please select a contact first.", , "Select Contact")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, and only a Yes disposes the dataset and ends the application; No
    ''' leaves everything open.
    ''' </summary>
    Public Sub ExitApp()
        Dim msg As String = "Are you sure you want to quit?" 'some messages to show
        Dim title As String = "Exit?"

        Dim ExitRes As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If ExitRes = DialogResult.Yes Then
            Try

                ' dsContacts is still Nothing if exit is chosen before the first timer tick runs
                ' CreateDataSet, so the Dispose is guarded.
                Try
                    dsContacts.Dispose()
                Catch ex As Exception

                End Try

                ' The hidden start screen closes too, and its Closing handler asks only when this
                ' is not set.
                frmMain2.okClicked = True
                Application.Exit()
            Catch ex As Exception
            End Try
        Else
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExitApp()

    End Sub

    Private Sub lvContacts_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvContacts.ItemActivate
        LoadContactView()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        LoadContactView()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Save Ringtone
        Try

            Dim SaveRes As DialogResult = ofdSaveFile.ShowDialog()

            Dim strFile As String = ofdSaveFile.FileName

            ' Cancel is detected by the dialog result, and also by the file name staying at the
            ' dialog's default "RingtoneBackup" or being empty. After an earlier save the file name
            ' keeps that path, so a Cancel must not write to it again.
            If SaveRes <> DialogResult.OK Or strFile.ToUpper = "RINGTONEBACKUP" Or strFile = "" Then
                MsgBox("You have canceled Saving Contact Ringtones.", , "Canceled")
            Else

                ' The bar's maximum is the full contact count and it advances once per contact,
                ' including contacts with no ringtone, so it reaches the maximum when the loop
                ' ends.
                Dim NumberofContacts As Integer = 0

                AppSession = New OutlookSession()
                AppContact = AppSession.Contacts.Items

                'Get total number of contacts to be backed-up
                NumberofContacts = AppContact.Count

                'Progress bar code
                pbSaving.Maximum = NumberofContacts
                pbSaving.Value = 0

                ' Update and Refresh force the panel to paint now, because the loop below runs on
                ' the UI thread without yielding.
                pnlSaving.Visible = True
                pnlSaving.Update()
                pnlSaving.Refresh()
                lvContacts.Enabled = False


                Dim i As Integer = 0 'current contact counter
                Dim FileAs As String = "" 'Contact Name
                Dim RingTone As String = "" 'Contact RingTone

                ' Opening the writer on the chosen path replaces any existing file at that path.
                Dim oOutputfile As New System.IO.StreamWriter(strFile)
                ' Restore accepts a file only if exactly five lines start with "#" and the trimmed
                ' fourth one equals the line written below. These header lines must therefore stay
                ' in step with the checks in MenuItem4_Click.
                oOutputfile.WriteLine("#########################################################")
                oOutputfile.WriteLine("###################  DO NOT MODIFY  #####################")
                oOutputfile.WriteLine("#########################################################")
                oOutputfile.WriteLine("########## melreRel2 KeepMyTones - Ringtones  ###########")
                oOutputfile.WriteLine("#########################################################")

                Dim objCon As Contact
                For Each objCon In AppContact

                    i = i + 1
                    pbSaving.Value = i
                    lblSaving.Text = "Saving ( " & i & " of " & NumberofContacts & " )"
                    lblSaving.Update()
                    lblSaving.Refresh()

                    FileAs = objCon.FileAs
                    ' Only contacts with a non-empty ringtone get a line, for example a contact
                    ' filed as "Smith, Ann" with ringtone \Windows\ring.wav becomes "Smith,
                    ' Ann~\Windows\ring.wav". A contact whose RingTone read throws is left out.
                    Try
                        If objCon.RingTone <> "" Then
                            RingTone = objCon.RingTone
                            oOutputfile.WriteLine(FileAs & "~" & RingTone)
                        End If
                    Catch ex As Exception
                        RingTone = ""
                    End Try

                    FileAs = ""
                    RingTone = ""
                Next

                oOutputfile.Close()
                AppSession.Dispose()

                ' The Finally block hides the progress panel and re-enables the list once the
                ' result message has been shown.
                Try
                    MsgBox("Ringtones have been saved. Your backup file is stored in: " & strFile, , "Save Successful")
                Catch ex As Exception
                    MsgBox("Error writing XML File!", , "Save Failed")
                Finally
                    pnlSaving.Visible = False
                    lvContacts.Enabled = True
                    pnlSaving.Update()
                    pnlSaving.Refresh()
                    Me.Update()
                End Try
            End If
        Catch ex As Exception
            MsgBox("Sorry something went wrong.  Please try again.", , "Oops")
        End Try

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim msg As String = "Are you sure you want to Restore the Saved Ringtones?" 'some messages to show
        Dim title As String = "Restore Ringtones?"

        Dim BackupRes As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.OKCancel, _
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        ' strError is reset to its header on every confirmed restore, so the log only lists
        ' entries from this run.
        If BackupRes = DialogResult.OK Then

            booError = False
            strError = "#########################" & ControlChars.NewLine
            strError = strError + "##  KeepMyTones Error Log ##" & ControlChars.NewLine
            strError = strError + "#########################" & ControlChars.NewLine

            ' Starting in the application folder, where ErrorLog.txt is also written.
            ofdRestoreFile.InitialDirectory = GetApplicationDirectory()
            Dim RestoreRes As DialogResult = ofdRestoreFile.ShowDialog()

            Dim strFile As String = ofdRestoreFile.FileName

            ' As in the save, a Cancel after an earlier restore still holds that file name.
            If RestoreRes <> DialogResult.OK Or strFile.ToUpper = "RINGTONEBACKUP" Or strFile = "" Then
                MsgBox("You have Canceled Restoring Contact Ringtones.", , "Canceled")
            Else
                Try
                    'initlize variables
                    Dim FileAs As String = ""
                    Dim RingTone As String = ""
                    Dim HeaderLineCount As Integer = 0

                    ' When the chosen file no longer exists, the restore is skipped without a
                    ' message.
                    If System.IO.File.Exists(strFile) = True Then

                        Try
                            Dim Reader As System.IO.StreamReader

                            Dim EntryLineCount As Integer = 0
                            Dim EntryNumber As Integer = 0

                            Try
                                Reader = New System.IO.StreamReader(strFile)
                                Using Reader
                                    Dim InputRow As String
                                    ' First pass: every line is classed as header (starts with
                                    ' "#") or entry, which gives the header check and the progress
                                    ' total below.
                                    Do
                                        'Read line-by-line to determine length

                                        InputRow = Reader.ReadLine

                                        If Mid(InputRow, 1, 1) = "#" Then
                                            HeaderLineCount = HeaderLineCount + 1
                                        Else
                                            EntryLineCount = EntryLineCount + 1
                                        End If

                                    Loop Until InputRow Is Nothing
                                End Using
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try


                            ' Files with more or fewer than five "#" lines are rejected here,
                            ' before any session is opened or contact changed.
                            If HeaderLineCount = 5 Then
                            Else
                                MsgBox("This is not the KeepMyTones - RingTone Backup File. Please choose another file and continue.", , "Wrong File")
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End If

                            ' The counting pass also counts its final read, which returns Nothing
                            ' and does not start with "#", so one is taken off. For example, 5
                            ' header lines and 3 entries make EntryLineCount 4, giving 3 contacts.
                            Dim NumberofContacts As Integer = EntryLineCount - 1

                            AppSession = New OutlookSession()
                            AppContact = AppSession.Contacts.Items

                            'Progress bar code
                            pbSaving.Maximum = NumberofContacts
                            pbSaving.Value = 0

                            pnlSaving.Visible = True
                            pnlSaving.Update()
                            pnlSaving.Refresh()
                            lvContacts.Enabled = False

                            ' Second pass: header lines are checked again by position, and every
                            ' other line is applied to the contacts.
                            Dim sr As New System.IO.StreamReader(strFile)

                            Dim HeaderLineNumber As Integer = 0
                            Using (sr)
                                Dim line2 As String
                                Do
                                    line2 = sr.ReadLine
                                    If Mid(line2, 1, 1) = "#" Then

                                        'Validate backup file
                                        HeaderLineNumber = HeaderLineNumber + 1
                                        ' Only the fourth "#" line is compared, after trimming.
                                        ' The other header lines are counted but not checked for
                                        ' content.
                                        If HeaderLineNumber = 4 Then
                                            If line2.Trim <> "########## melreRel2 KeepMyTones - Ringtones  ###########" Then
                                                MsgBox("This is not the KeepMyTones - RingTone Backup File. Please choose another file and continue.", , "Wrong File")
                                                Cursor.Current = Cursors.Default
                                                pnlSaving.Visible = False
                                                lvContacts.Enabled = True
                                                Exit Sub
                                            End If
                                        End If

                                    Else
                                        ' Splitting on "~" puts the name in strs(0) and the path
                                        ' in strs(1). A blank line or one without "~" has no
                                        ' strs(1); it throws into the catch below and is skipped
                                        ' without moving the counter. Any parts after a second "~"
                                        ' are ignored.
                                        Dim strs() As String = line2.Split("~"c)

                                        Try
                                            FileAs = strs(0)
                                            RingTone = strs(1)

                                            ' The counter advances before matching, so entries
                                            ' with no matching contact still move the progress
                                            ' bar.
                                            EntryNumber = EntryNumber + 1
                                            pbSaving.Value = EntryNumber
                                            lblSaving.Text = "Restoring ( " & EntryNumber & " of " & NumberofContacts & " )"
                                            lblSaving.Update()
                                            lblSaving.Refresh()

                                            Try
                                                ' Every entry scans the whole contact list. Exit For
                                                ' stops at the first contact whose trimmed
                                                ' upper-case FileAs matches, so if two contacts
                                                ' share a name only the first is updated.
                                                For Each objCon As Contact In AppContact
                                                    If FileAs.ToUpper.Trim = objCon.FileAs.ToUpper.Trim Then
                                                        If System.IO.File.Exists(RingTone) = True Then
                                                            objCon.RingTone = RingTone
                                                            objCon.Update()
                                                        Else
                                                            ' When the ringtone file is gone, the contact's
                                                            ' ringtone is cleared instead of being set, and a
                                                            ' line such as "Smith, Ann~Missing:
                                                            ' \Windows\ring.wav" is added to the log.
                                                            booError = True
                                                            strError = strError & FileAs & "~Missing: " & RingTone & ControlChars.NewLine
                                                            objCon.RingTone = ""
                                                            objCon.Update()
                                                        End If
                                                        Exit For
                                                    End If
                                                Next
                                            Catch ex As Exception
                                            End Try

                                        Catch ex As Exception
                                        End Try
                                    End If

                                Loop Until line2 Is Nothing
                                ' When the final Nothing line throws before this point, the Using
                                ' block still disposes the reader.
                                sr.Close()
                            End Using

                        Catch ex As Exception
                        End Try

                        Try
                            ' The second pass ends by throwing on the Nothing that its last read
                            ' returns, so the session is disposed here.
                            AppSession.Dispose()
                            pnlSaving.Visible = False
                            lvContacts.Enabled = True
                            ' ErrorLog.txt is overwritten on each restore that had missing files,
                            ' and the message gives its full path.
                            If booError Then

                                Dim oOutputfile As New System.IO.StreamWriter(GetApplicationDirectory() & "\ErrorLog.txt")
                                oOutputfile.WriteLine(strError)
                                oOutputfile.Close()
                                MsgBox("Restore Complete but with Errors! The Error Log is stored here: " & GetApplicationDirectory() & "\ErrorLog.txt", , "Successful with Errors")
                            Else
                                MsgBox("Restore Complete!", , "Successful")
                            End If

                            ' The list is rebuilt so the Yes/No column shows the restored
                            ' ringtones.
                            FillContactList()

                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, , "Error Restoring")
                End Try
            End If
            ' The cursor is reset on every path after the restore prompt, including cancel and
            ' error.
            Cursor.Current = Cursors.Default
        Else 'No
            'Continue
        End If
    End Sub

    ''' <summary>
    ''' The timer is disabled first so this runs only once. The list fill then opens its own
    ''' session, and the dataset is created afterwards.
    ''' </summary>
    Private Sub tmrDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDelay.Tick
        tmrDelay.Enabled = False
        FillContactList()
        CreateDataSet()
    End Sub

    ''' <summary>
    ''' Refresh: the placeholder row is painted with Update and DoEvents and held for one second,
    ''' then the list and dataset are rebuilt. Any exception ends the refresh silently.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Try

            lvContacts.Items.Clear()
            Dim lviLoading As New ListViewItem
            lviLoading.Text = "Loading..."
            lvContacts.Items.Add(lviLoading)
            lvContacts.Update()

            Me.Update()
            Application.DoEvents()
            System.Threading.Thread.Sleep(1000)

            ' dsContacts is cleared here and then replaced by CreateDataSet below.
            dsContacts.Clear()
            lvContacts.Items.Clear()
            FillContactList()
            CreateDataSet()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows frmMain2 first, so closing this form does not leave no window on screen.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        frmMain2.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Wired to MenuItem5 and shares the confirmation in ExitApp.
    ''' </summary>
    Private Sub MenuItem5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ExitApp()
    End Sub

End Class
