<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRingtones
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRingtones))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.lvContacts = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.pbSaving = New System.Windows.Forms.ProgressBar
        Me.pnlSaving = New System.Windows.Forms.Panel
        Me.lblSaving = New System.Windows.Forms.Label
        Me.tmrDelay = New System.Windows.Forms.Timer
        Me.ofdRestoreFile = New System.Windows.Forms.OpenFileDialog
        Me.ofdSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.pnlSaving.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.Text = "&File"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Refresh"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "&View Contact"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "&Save Ringtones"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "&Restore Ringtones"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Back"
        '
        'lvContacts
        '
        Me.lvContacts.Columns.Add(Me.ColumnHeader1)
        Me.lvContacts.Columns.Add(Me.ColumnHeader2)
        Me.lvContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvContacts.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lvContacts.FullRowSelect = True
        Me.lvContacts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvContacts.Location = New System.Drawing.Point(0, 0)
        Me.lvContacts.Name = "lvContacts"
        Me.lvContacts.Size = New System.Drawing.Size(240, 268)
        Me.lvContacts.TabIndex = 9
        Me.lvContacts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 170
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ringtone"
        Me.ColumnHeader2.Width = 50
        '
        'ImageList1
        '
        Me.ImageList1.Images.Clear()
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        '
        'pbSaving
        '
        Me.pbSaving.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSaving.Location = New System.Drawing.Point(15, 41)
        Me.pbSaving.Name = "pbSaving"
        Me.pbSaving.Size = New System.Drawing.Size(186, 20)
        '
        'pnlSaving
        '
        Me.pnlSaving.BackColor = System.Drawing.Color.DarkGray
        Me.pnlSaving.Controls.Add(Me.lblSaving)
        Me.pnlSaving.Controls.Add(Me.pbSaving)
        Me.pnlSaving.Location = New System.Drawing.Point(11, 108)
        Me.pnlSaving.Name = "pnlSaving"
        Me.pnlSaving.Size = New System.Drawing.Size(217, 69)
        Me.pnlSaving.Visible = False
        '
        'lblSaving
        '
        Me.lblSaving.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblSaving.Location = New System.Drawing.Point(15, 9)
        Me.lblSaving.Name = "lblSaving"
        Me.lblSaving.Size = New System.Drawing.Size(186, 29)
        Me.lblSaving.Text = "Saving..."
        '
        'tmrDelay
        '
        Me.tmrDelay.Interval = 1000
        '
        'ofdRestoreFile
        '
        Me.ofdRestoreFile.FileName = "RingtoneBackup"
        Me.ofdRestoreFile.Filter = "XML files|*.xml"
        '
        'ofdSaveFile
        '
        Me.ofdSaveFile.FileName = "RingtoneBackup"
        Me.ofdSaveFile.Filter = "XML files|*.xml"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Exit"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "-"
        '
        'frmRingtones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlSaving)
        Me.Controls.Add(Me.lvContacts)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmRingtones"
        Me.Text = "KeepMyTones"
        Me.pnlSaving.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvContacts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pbSaving As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlSaving As System.Windows.Forms.Panel
    Friend WithEvents lblSaving As System.Windows.Forms.Label
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ofdRestoreFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

End Class
