Public Class frmMain2

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''Close Form Event
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing the form goes through the same quit confirmation as the Exit menu item, unless a
        ' Yes to it already started the quit. A No keeps the form open.
        If Not okClicked Then ExitApp()
        e.Cancel = Not okClicked
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


#End Region

    ''Delare Localdata
    Public dsContacts As DataSet
    Public lviCon As ListViewItem
    Public okClicked As Boolean = False

#Region "Start Code"

    Public Sub CreateDataSet()
        dsContacts = New DataSet

        'Contacts
        Dim dtKeepMyTones As New DataTable("KeepMyTones")
        ' Both columns hold strings.
        dtKeepMyTones.Columns.Add("ContactName", Type.GetType("System.String"))
        dtKeepMyTones.Columns.Add("ContactRingTone", Type.GetType("System.String"))

        dsContacts.Tables.Add(dtKeepMyTones)

    End Sub


    Private Function GetApplicationDirectory() As String
        Dim ApplicationDirectory As String
        Dim assembly As System.Reflection.Assembly

        'Return the directory for the assembly. This can be different then
        '   Application.StartupPath or GetFolderPath(SpecialFolder.ApplicationData)
        '   which are equal to the Shortcut folder or WorkingDirectory rather than
        '   the directory the executable actually resides in.

        assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Takes the folder of the first module's file, which is where the executable resides.
        ApplicationDirectory = System.IO.Path.GetDirectoryName(assembly.GetModules()(0).FullyQualifiedName)

        Return ApplicationDirectory

    End Function

#End Region

#Region "Main Routines"

    Public Sub ExitApp()
        ' Reset before asking, so okClicked is True only after a Yes to this prompt.
        okClicked = False
        Dim message, title As String
        Dim response As DialogResult
        message = "Are you sure you want to quit?"    ' Define message.
        title = "Exit?"        ' Define title.
        ' Display message.
        response = MessageBox.Show(message, title, MessageBoxButtons.YesNo, _
        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If response = Windows.Forms.DialogResult.Yes Then
            Try
                okClicked = True
                Try
                    ' A failure here, such as dsContacts being Nothing when CreateDataSet never
                    ' ran, must not stop Application.Exit below.
                    dsContacts.Dispose()
                Catch ex As Exception

                End Try

                Application.Exit()
            Catch ex As Exception

            End Try
        Else
        End If
    End Sub

#End Region

#Region "Button & Menu Events"

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim newAbout As New frmAbout
        newAbout.Show()
        ' The start screen is hidden rather than closed, because closing it runs the Closing
        ' handler and its quit prompt.
        Me.Hide()
    End Sub

    Private Sub btnRingtones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRingtones.Click
        Dim newRingtones As New frmRingtones
        newRingtones.Show()
        Me.Hide()
    End Sub

    Private Sub btnNotifications_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotifications.Click
        Dim newSounds As New frmSounds
        newSounds.Show()
        Me.Hide()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ExitApp()
    End Sub


#End Region

End Class
