Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents filename As System.Windows.Forms.TextBox
    Friend WithEvents checkkeypress As System.Windows.Forms.Timer
    Friend WithEvents mactivate As System.Windows.Forms.MenuItem
    Friend WithEvents mdeactivate As System.Windows.Forms.MenuItem
    Friend WithEvents conmenu As System.Windows.Forms.ContextMenu
    Friend WithEvents msettings As System.Windows.Forms.MenuItem
    Friend WithEvents mexit As System.Windows.Forms.MenuItem
    Friend WithEvents btnhide As System.Windows.Forms.Button
    Friend WithEvents cbeep As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents setname As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txthotkey As System.Windows.Forms.Label
    Friend WithEvents txtstatus As System.Windows.Forms.Label
    Friend WithEvents trayicon As System.Windows.Forms.NotifyIcon
    Friend WithEvents setkey As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.filename = New System.Windows.Forms.TextBox
        Me.checkkeypress = New System.Windows.Forms.Timer(Me.components)
        Me.btnhide = New System.Windows.Forms.Button
        Me.setkey = New System.Windows.Forms.Button
        Me.txtstatus = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.setname = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.trayicon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.conmenu = New System.Windows.Forms.ContextMenu
        Me.msettings = New System.Windows.Forms.MenuItem
        Me.mexit = New System.Windows.Forms.MenuItem
        Me.mdeactivate = New System.Windows.Forms.MenuItem
        Me.mactivate = New System.Windows.Forms.MenuItem
        Me.cbeep = New System.Windows.Forms.CheckBox
        Me.txthotkey = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(184, 88)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 96)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'filename
        '
        Me.filename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.filename.Enabled = False
        Me.filename.Location = New System.Drawing.Point(64, 32)
        Me.filename.Name = "filename"
        Me.filename.Size = New System.Drawing.Size(112, 20)
        Me.filename.TabIndex = 2
        Me.filename.Text = "Screenshoot"
        '
        'checkkeypress
        '
        Me.checkkeypress.Enabled = True
        '
        'btnhide
        '
        Me.btnhide.BackColor = System.Drawing.Color.Transparent
        Me.btnhide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnhide.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.btnhide.Location = New System.Drawing.Point(272, 32)
        Me.btnhide.Name = "btnhide"
        Me.btnhide.Size = New System.Drawing.Size(40, 24)
        Me.btnhide.TabIndex = 3
        Me.btnhide.Text = "Hide"
        '
        'setkey
        '
        Me.setkey.BackColor = System.Drawing.Color.Transparent
        Me.setkey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.setkey.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.setkey.Location = New System.Drawing.Point(8, 56)
        Me.setkey.Name = "setkey"
        Me.setkey.Size = New System.Drawing.Size(72, 24)
        Me.setkey.TabIndex = 6
        Me.setkey.Text = "Set hotkey"
        '
        'txtstatus
        '
        Me.txtstatus.BackColor = System.Drawing.Color.White
        Me.txtstatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstatus.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.txtstatus.Location = New System.Drawing.Point(192, 64)
        Me.txtstatus.Name = "txtstatus"
        Me.txtstatus.Size = New System.Drawing.Size(72, 16)
        Me.txtstatus.TabIndex = 7
        Me.txtstatus.Text = "status"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Filename:"
        '
        'setname
        '
        Me.setname.BackColor = System.Drawing.Color.Transparent
        Me.setname.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.setname.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.setname.Location = New System.Drawing.Point(184, 32)
        Me.setname.Name = "setname"
        Me.setname.Size = New System.Drawing.Size(80, 24)
        Me.setname.TabIndex = 9
        Me.setname.Text = "Set filename"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.Label2.Location = New System.Drawing.Point(144, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Status:"
        '
        'trayicon
        '
        Me.trayicon.ContextMenu = Me.conmenu
        Me.trayicon.Text = "Elrinix Shooter"
        Me.trayicon.Visible = True
        '
        'conmenu
        '
        Me.conmenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.msettings, Me.mexit, Me.mdeactivate, Me.mactivate})
        '
        'msettings
        '
        Me.msettings.Index = 0
        Me.msettings.Text = "Settings"
        '
        'mexit
        '
        Me.mexit.Index = 1
        Me.mexit.Text = "Exit"
        '
        'mdeactivate
        '
        Me.mdeactivate.Index = 2
        Me.mdeactivate.Text = "Deactivate"
        '
        'mactivate
        '
        Me.mactivate.Index = 3
        Me.mactivate.Text = "Activate"
        Me.mactivate.Visible = False
        '
        'cbeep
        '
        Me.cbeep.BackColor = System.Drawing.Color.Transparent
        Me.cbeep.Checked = True
        Me.cbeep.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbeep.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.cbeep.Location = New System.Drawing.Point(272, 64)
        Me.cbeep.Name = "cbeep"
        Me.cbeep.Size = New System.Drawing.Size(96, 16)
        Me.cbeep.TabIndex = 11
        Me.cbeep.Text = "Sound"
        '
        'txthotkey
        '
        Me.txthotkey.BackColor = System.Drawing.Color.Transparent
        Me.txthotkey.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
        Me.txthotkey.Location = New System.Drawing.Point(88, 64)
        Me.txthotkey.Name = "txthotkey"
        Me.txthotkey.Size = New System.Drawing.Size(56, 16)
        Me.txthotkey.TabIndex = 12
        Me.txthotkey.Text = "Key: 1"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(328, 88)
        Me.Controls.Add(Me.txthotkey)
        Me.Controls.Add(Me.cbeep)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.setname)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtstatus)
        Me.Controls.Add(Me.setkey)
        Me.Controls.Add(Me.btnhide)
        Me.Controls.Add(Me.filename)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Peges Screenshooter"
        Me.ResumeLayout(False)

    End Sub

End Class
