<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContact
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.lblContact = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblRingtone = New System.Windows.Forms.Label
        Me.btnBrowseRingtone = New System.Windows.Forms.Button
        Me.btnRemoveRingtone = New System.Windows.Forms.Button
        Me.ofdBrowseRingtone = New System.Windows.Forms.OpenFileDialog
        Me.btnPlay = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Close"
        '
        'lblContact
        '
        Me.lblContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblContact.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblContact.Location = New System.Drawing.Point(0, 0)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(240, 20)
        Me.lblContact.Text = "Name"
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(234, 20)
        Me.Label2.Text = "Ringtone:"
        '
        'lblRingtone
        '
        Me.lblRingtone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRingtone.Location = New System.Drawing.Point(3, 49)
        Me.lblRingtone.Name = "lblRingtone"
        Me.lblRingtone.Size = New System.Drawing.Size(234, 58)
        Me.lblRingtone.Text = "Ringtone File."
        '
        'btnBrowseRingtone
        '
        Me.btnBrowseRingtone.Location = New System.Drawing.Point(3, 152)
        Me.btnBrowseRingtone.Name = "btnBrowseRingtone"
        Me.btnBrowseRingtone.Size = New System.Drawing.Size(234, 42)
        Me.btnBrowseRingtone.TabIndex = 4
        Me.btnBrowseRingtone.Text = "Browse for Ringtone"
        '
        'btnRemoveRingtone
        '
        Me.btnRemoveRingtone.Location = New System.Drawing.Point(3, 209)
        Me.btnRemoveRingtone.Name = "btnRemoveRingtone"
        Me.btnRemoveRingtone.Size = New System.Drawing.Size(234, 42)
        Me.btnRemoveRingtone.TabIndex = 5
        Me.btnRemoveRingtone.Text = "Remove Ringtone"
        '
        'ofdBrowseRingtone
        '
        Me.ofdBrowseRingtone.Filter = "MP3 files|*.mp3|WMA files|*.wma"
        '
        'btnPlay
        '
        Me.btnPlay.Location = New System.Drawing.Point(3, 97)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(105, 49)
        Me.btnPlay.TabIndex = 9
        Me.btnPlay.Text = "Play"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(132, 97)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(105, 49)
        Me.btnStop.TabIndex = 9
        Me.btnStop.Text = "Stop"
        '
        'frmContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnRemoveRingtone)
        Me.Controls.Add(Me.btnBrowseRingtone)
        Me.Controls.Add(Me.lblRingtone)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblContact)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmContact"
        Me.Text = "KeepMyTones"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRingtone As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnBrowseRingtone As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRingtone As System.Windows.Forms.Button
    Friend WithEvents ofdBrowseRingtone As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button

End Class
