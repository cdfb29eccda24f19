' Shows the ringtone stored on one Outlook contact, lets the user set it from a browsed file or
' clear it, and plays it as a preview. Loading, browsing and removing each open their own
' OutlookSession, find the first contact whose FileAs equals the shared ConName, act on that
' contact and then dispose the session. The ringtone path and its upper-cased three-letter
' extension are kept in TempRingtonePath and strFileType, and Play and Stop read them to choose a
' player. MP3 files go through the fmodce.dll stream functions, WMA files through the aygshell Snd
' functions, and WAV files have no branch that does anything. Play calls Stop before it starts,
' which releases the handle of the current type before a new one is opened.
Imports Microsoft.WindowsMobile.PocketOutlook

Public Class frmContact
    ''' <summary>
    ''' Copy of ConName taken when the form loads; LoadContactInfo searches by this copy.
    ''' </summary>
    Dim tempCon As String
    ''' <summary>
    ''' Bindings to the aygshell sound functions used by the WMA branches. SndOpen writes the opened
    ''' handle into its ByRef argument, and that handle is what SndPlayAsync and SndClose take.
    ''' </summary>
    Public Declare Function SndPlaySync Lib "aygshell.dll" Alias "SndPlaySync" (ByVal pszSound As String, ByVal hMod As System.IntPtr) As Integer
    Public Declare Function SndPlayAsync Lib "aygshell.dll" Alias "SndPlayAsync" (ByVal hSound As System.IntPtr, ByVal dwFlags As Integer) As Integer
    Public Declare Function SndOpen Lib "aygshell.dll" Alias "SndOpen" (ByVal pszSound As String, ByRef phSound As System.IntPtr) As Integer
    Public Declare Function SndStop Lib "aygshell.dll" Alias "SndStop" (ByVal SoundScope As Integer, ByVal hMod As IntPtr) As Integer
    Public Declare Function SndClose Lib "aygshell.dll" Alias "SndClose" (ByVal phSound As IntPtr) As Integer
    ''' <summary>
    ''' Flag values passed to the aygshell calls. SND_SCOPE_PROCESS is the scope that Stop gives to
    ''' SndStop.
    ''' </summary>
    Private Const SND_SCOPE_PROCESS As Integer = &H1
    Private Const SND_SYNC As Integer = &H0
    Private Const SND_ASYNC As Integer = &H1
    Private Const SND_LOOP As Integer = &H8
    Private Const SND_FILENAME As Integer = &H20000
    ''' <summary>
    ''' Upper-case extension such as "MP3" or "WMA". Play and Stop compare it to pick a player, and
    ''' it is set to "" when the contact has no ringtone.
    ''' </summary>
    Public strFileType As String
    Public TempRingtonePath As String

    ''' <summary>
    ''' Bindings to the FMOD stream functions in fmodce.dll used by the MP3 branch. play_track opens
    ''' and plays a stream, and stop_track reads its position, stops it and closes the library.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Init", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_Init(ByVal mixrate As Integer, ByVal maxsoftwarechannels As Integer, ByVal flags As Integer) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_GetLength", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_GetLength(ByVal fstream As System.IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_GetPosition", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_GetPosition(ByVal fstream As System.IntPtr) As UInteger
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_Open", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_Open(ByVal data As System.IntPtr, ByVal mode As Integer, ByVal offset As Integer, ByVal length As Integer) As System.IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_Play", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_Play(ByVal channel As Integer, ByVal fstream As System.IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_SetPosition", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_SetPosition(ByVal fstream As System.IntPtr, ByVal position As UInteger) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Stream_Stop", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function fmod_Stop(ByVal fstream As System.IntPtr) As Boolean
    End Function
    <System.Runtime.InteropServices.DllImport("fmodce.dll", EntryPoint:="FSOUND_Close", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
    Public Shared Sub fmod_Close()
    End Sub

    ''' <summary>
    ''' Shows the contact name first, then fills in the ringtone label and button states from the
    ''' stored contact.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tempCon = ConName
        lblContact.Text = ConName
        LoadContactInfo(tempCon)

    End Sub
    ''' <summary>
    ''' Only the first contact whose FileAs matches is used. If none matches, the label and buttons
    ''' keep whatever state they had.
    ''' </summary>
    Public Sub LoadContactInfo(ByVal name As String)

        AppSession = New OutlookSession
        AppContact = AppSession.Contacts.Items

        Dim c As Microsoft.WindowsMobile.PocketOutlook.Contact
        For Each c In AppContact
            If c.FileAs = name Then

                Try
                    If Not c.RingTone = "" Then

                        TempRingtonePath = c.RingTone
                        lblRingtone.Text = c.RingTone
                        ' Mid counts from 1, so this takes the last three characters. For
                        ' "\x\tone.mp3" (length 10) it starts at 8 and gives "mp3". A path shorter
                        ' than three characters makes Mid throw, and the catch shows that message
                        ' in the label.
                        strFileType = Mid(TempRingtonePath, TempRingtonePath.Length - 2, 3)
                        strFileType = strFileType.ToUpper
                        ' Play and Stop are enabled only when a ringtone path exists.
                        Me.btnPlay.Enabled = True
                        Me.btnStop.Enabled = True
                    Else
                        strFileType = ""
                        lblRingtone.Text = "No Ringtone"
                        Me.btnPlay.Enabled = False
                        Me.btnStop.Enabled = False

                    End If

                Catch ex As Exception
                    lblRingtone.Text = ex.Message
                End Try

                Exit For
            Else

            End If

        Next c

        AppSession.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the form and does not call Stop.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try

        Catch ex As Exception

        End Try
        Me.Close()
    End Sub
    Private Sub btnRemoveRingtone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRingtone.Click
        Dim MessageHeader As String
        Dim MessageString As String
        ' "No Ringtone" is the text LoadContactInfo sets for a contact with an empty ringtone, so
        ' there is nothing to remove.
        If lblRingtone.Text = "No Ringtone" Then
            Exit Sub
        End If
        ' Reset before the prompt. Only the balloon left-soft-key handler sets this flag back to
        ' True.
        okClicked = False

        MessageString = "Are you sure you want to Remove the Ringtone for " & ConName & "?"
        MessageHeader = "Remove Contact Ringtone?"
        Dim d As Windows.Forms.DialogResult
        ' OK is the default button, and only OK goes on to clear the ringtone.
        d = MessageBox.Show(MessageString, MessageHeader, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)


        If d = Windows.Forms.DialogResult.OK Then
            Try
                AppSession = New OutlookSession
                AppContact = AppSession.Contacts.Items
                Dim c As Microsoft.WindowsMobile.PocketOutlook.Contact
                Try
                    For Each c In AppContact
                        If c.FileAs = ConName Then
                            Try
                                ' An empty string clears the ringtone, and Update writes the
                                ' change back to the contact store. If either step throws, the
                                ' error is ignored and the loop still ends at the first match.
                                c.RingTone = ""
                                lblRingtone.Text = "No Ringtone Selected"
                                c.Update()
                            Catch ex As Exception
                            End Try
                            Exit For

                        End If
                    Next c
                Catch ex As Exception

                End Try
                Try
                    ' These steps run whether or not a matching contact was found, so Play and
                    ' Stop are disabled after any confirmed removal.
                    lblRingtone.Update()
                    Me.btnPlay.Enabled = False
                    Me.btnStop.Enabled = False
                    AppSession.Dispose()
                    AppContact.Dispose()

                Catch ex As Exception

                End Try
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Remove Ringtone")
            End Try
        Else

        End If

    End Sub
    ''' <summary>
    ''' Balloon soft-key handlers. None of them has a Handles clause, so they run only when attached
    ''' elsewhere.
    ''' </summary>
    Public Sub RemoveRingtoneBalloon_LeftSoftKeyClick(ByVal sender As Object, ByVal e As EventArgs)
        okClicked = True
    End Sub

    Public Sub RemoveRingtoneBalloon_RightSoftKeyClick(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Private Sub RemoveRingtoneBalloon_BalloonChangeEvent(ByVal sender As Object, ByVal e As Microsoft.WindowsCE.Forms.BalloonChangedEventArgs)
        Try
            If e.Visible = False And okClicked = False Then
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Flag shared by the remove prompt and the balloon handlers; it records whether the balloon's
    ''' left soft key was pressed.
    ''' </summary>
    Dim okClicked As Boolean = False

    Private Sub btnBrowseRingtone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseRingtone.Click
        Try

            ' The dialog opens in the My Ringtones folder, but the user can move to another
            ' folder.
            ofdBrowseRingtone.InitialDirectory = "\My Documents\My Ringtones\"
            ' A Cancel ends here, before the path that Play uses is touched. After an earlier
            ' browse the file name still holds that file, so it must not be written again.
            If ofdBrowseRingtone.ShowDialog() <> DialogResult.OK Then Exit Sub


            TempRingtonePath = ofdBrowseRingtone.FileName

            ' An empty name or a file that does not exist stops here, before any contact is
            ' changed.
            If TempRingtonePath = "" Then
                Exit Sub
            End If
            If IO.File.Exists(TempRingtonePath) Then

            Else
                MsgBox("There seems to be an error with the file you have selected.  Please choose another.")
                Exit Sub

            End If
            Try
                AppSession = New OutlookSession
                AppContact = AppSession.Contacts.Items

                Dim c As Microsoft.WindowsMobile.PocketOutlook.Contact
                Try
                    For Each c In AppContact
                        ' Only the first contact matching ConName gets the new path. Update saves
                        ' it to the contact store.
                        If c.FileAs = ConName Then
                            Try
                                c.RingTone = TempRingtonePath
                                lblRingtone.Text = TempRingtonePath
                                c.Update()
                            Catch ex As Exception

                            End Try
                            Exit For
                        End If

                    Next c
                Catch ex As Exception
                End Try

                Try
                    ' The extension is taken from the chosen file the same way as in
                    ' LoadContactInfo, and the buttons are enabled even if no contact matched.
                    strFileType = Mid(TempRingtonePath, TempRingtonePath.Length - 2, 3)
                    strFileType = strFileType.ToUpper

                    lblRingtone.Update()
                    Me.btnPlay.Enabled = True
                    Me.btnStop.Enabled = True
                    AppSession.Dispose()
                    AppContact.Dispose()

                Catch ex As Exception

                End Try
            Catch ex As Exception
            End Try


        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' A sound that still plays is stopped and closed first, so that its handle is not lost.
        btnStop_Click(sender, e)
        ' Play is disabled while the sound is being started and enabled again once the call
        ' returns.
        Me.btnPlay.Enabled = False
        If strFileType.ToUpper = "MP3" Then
            play_track()
        ElseIf strFileType.ToUpper = "WMA" Then
            SndOpen(TempRingtonePath, mySound)
            ' The flags argument is SND_SYNC, which is 0.
            SndPlayAsync(mySound, SND_SYNC)
        ElseIf strFileType.ToUpper = "WAV" Then

        End If
        Me.btnPlay.Enabled = True
    End Sub
    Dim currentSoundTrack As String = String.Empty
    ''' <summary>
    ''' Handle from SndOpen for the WMA branch. It is zero whenever no aygshell sound is open.
    ''' </summary>
    Dim mySound As System.IntPtr = System.IntPtr.Zero
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Me.btnPlay.Enabled = True
        ' Uses the same extension test as Play, so it releases the handle of the player that Play
        ' chose.
        If strFileType.ToUpper = "MP3" Then
            stop_track()
        ElseIf strFileType.ToUpper = "WMA" Then
            ' Stopping with process scope ends the sounds this process started, and only then is
            ' the handle closed, once, and reset.
            SndStop(SND_SCOPE_PROCESS, System.IntPtr.Zero)

            If mySound <> System.IntPtr.Zero Then SndClose(mySound)
            mySound = System.IntPtr.Zero
        ElseIf strFileType.ToUpper = "WAV" Then

        End If
    End Sub
#Region "play mp3"

    ''' <summary>
    ''' State of the MP3 player. soundHandle is the open FMOD stream, or zero when none is open, and
    ''' uPausePosition is the position saved by stop_track.
    ''' </summary>
    Dim isOnPause As Boolean = False
    Dim currentPosition As Integer = 0
    Dim soundHandle As IntPtr = IntPtr.Zero
    Dim currentSoundLength As Integer = 0
    Private Sub play_track()

        ' Starts FMOD at a 44100 mix rate with 16 software channels before each stream is opened.
        ' stop_track calls fmod_Close, so each play begins with a new init.
        fmod_Init(44100, 16, 0)
        Dim namePointer As IntPtr = fmod_getStream(TempRingtonePath)

        ' The stream is opened from the pointer built by fmod_getStream, whose buffer stays pinned
        ' until FMOD has read it. The length is read from the returned handle.
        soundHandle = fmod_Open(namePointer, 304, 0, 0)
        ' The GCHandle pinned by fmod_getStream is freed once per play, so the name buffer is no
        ' longer held in place.
        If gch.IsAllocated Then
            gch.Free()
        End If

        currentSoundLength = fmod_GetLength(soundHandle)

        ' When isOnPause is set, the stream first seeks to the position saved by stop_track and
        ' the flag is cleared. Otherwise it plays from the start.
        If isOnPause = True Then
            fmod_SetPosition(soundHandle, uPausePosition)
            fmod_Play(0, soundHandle)
            isOnPause = False
        Else
            fmod_Play(0, soundHandle)
        End If
    End Sub

    Dim uPausePosition As UInteger

    Private Sub stop_track()
        ' A zero handle means nothing is open, so Stop before any Play, or a second Stop, does
        ' nothing. The position is saved before the stream stops.
        If soundHandle.ToInt32 > 0 Then
            uPausePosition = fmod_GetPosition(soundHandle)
            fmod_Stop(soundHandle)
            fmod_Close()
            soundHandle = IntPtr.Zero
        End If
    End Sub

    ''' <summary>
    ''' Converts the path to bytes in the default code page and adds a NUL terminator. It then pins
    ''' the array in the form's gch field so its address stays fixed for the native call. Example:
    ''' "\a.mp3" becomes 7 bytes, with the last one 0.
    ''' </summary>
    Private Function fmod_getStream(ByVal filename As String) As IntPtr
        Dim Buffer() As Byte = System.Text.Encoding.Default.GetBytes(filename & Chr(0))

        gch = System.Runtime.InteropServices.GCHandle.Alloc(Buffer, System.Runtime.InteropServices.GCHandleType.Pinned)
        Dim returnIntPtr As IntPtr
        ' On runtime major version 1 the pointer is moved 4 bytes past the pinned address. On
        ' later versions the pinned address is passed as it is.
        If System.Environment.Version.Major = 1 Then
            returnIntPtr = New IntPtr(gch.AddrOfPinnedObject().ToInt32() + 4)
        Else
            returnIntPtr = gch.AddrOfPinnedObject()
        End If
        Return returnIntPtr
    End Function
    ''' <summary>
    ''' Holds the pin made by fmod_getStream until play_track frees it.
    ''' </summary>
    Dim gch As System.Runtime.InteropServices.GCHandle
#End Region

End Class
