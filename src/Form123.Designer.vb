Partial Public Class Form123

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

    Friend WithEvents specifypassword As System.Windows.Forms.PictureBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents btnmin As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents AxHideMyFoldersAx2 As AxHMFAxLib.AxHideMyFoldersAx
    Friend WithEvents enterpw As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pwtext As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.PictureBox
    Friend WithEvents closebtn As System.Windows.Forms.Button
    Friend WithEvents selectfolder As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.enterpw = New System.Windows.Forms.PictureBox
        Me.pwtext = New System.Windows.Forms.PictureBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.PictureBox
        Me.txtPassword2 = New System.Windows.Forms.TextBox
        Me.specifypassword = New System.Windows.Forms.PictureBox
        Me.selectfolder = New System.Windows.Forms.PictureBox
        Me.btnLogin = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnmin = New System.Windows.Forms.Button
        Me.closebtn = New System.Windows.Forms.Button
        Me.AxHideMyFoldersAx2 = New AxHMFAxLib.AxHideMyFoldersAx
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = Me.Icon
        Me.NotifyIcon1.Text = "systray1"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Show / hide folder"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 100)
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(300, 300)
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'enterpw
        '
        Me.enterpw.Location = New System.Drawing.Point(32, 136)
        Me.enterpw.Name = "enterpw"
        Me.enterpw.Size = New System.Drawing.Size(236, 16)
        Me.enterpw.TabStop = False
        '
        'pwtext
        '
        Me.pwtext.Location = New System.Drawing.Point(32, 136)
        Me.pwtext.Name = "pwtext"
        Me.pwtext.Size = New System.Drawing.Size(236, 16)
        Me.pwtext.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(32, 156)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(236, 20)
        Me.txtPassword.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 16)
        Me.Label2.TabStop = False
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(32, 204)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword2.Size = New System.Drawing.Size(236, 20)
        Me.txtPassword2.TabIndex = 1
        '
        'specifypassword
        '
        Me.specifypassword.Location = New System.Drawing.Point(32, 232)
        Me.specifypassword.Name = "specifypassword"
        Me.specifypassword.Size = New System.Drawing.Size(236, 16)
        Me.specifypassword.TabStop = False
        '
        'selectfolder
        '
        Me.selectfolder.Location = New System.Drawing.Point(32, 232)
        Me.selectfolder.Name = "selectfolder"
        Me.selectfolder.Size = New System.Drawing.Size(236, 16)
        Me.selectfolder.TabStop = False
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(112, 262)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(75, 23)
        Me.btnLogin.TabIndex = 2
        Me.btnLogin.Text = "Login"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(112, 262)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        '
        'btnmin
        '
        Me.btnmin.Location = New System.Drawing.Point(242, 2)
        Me.btnmin.Name = "btnmin"
        Me.btnmin.Size = New System.Drawing.Size(28, 24)
        Me.btnmin.TabIndex = 4
        Me.btnmin.Text = "_"
        '
        'closebtn
        '
        Me.closebtn.Location = New System.Drawing.Point(270, 2)
        Me.closebtn.Name = "closebtn"
        Me.closebtn.Size = New System.Drawing.Size(28, 24)
        Me.closebtn.TabIndex = 5
        Me.closebtn.Text = "X"
        '
        'AxHideMyFoldersAx2
        '
        Me.AxHideMyFoldersAx2.Location = New System.Drawing.Point(4, 280)
        Me.AxHideMyFoldersAx2.Name = "AxHideMyFoldersAx2"
        Me.AxHideMyFoldersAx2.Size = New System.Drawing.Size(16, 16)
        '
        'Form123
        '
        Me.ClientSize = New System.Drawing.Size(300, 300)
        Me.Controls.Add(Me.AxHideMyFoldersAx2)
        Me.Controls.Add(Me.closebtn)
        Me.Controls.Add(Me.btnmin)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.selectfolder)
        Me.Controls.Add(Me.specifypassword)
        Me.Controls.Add(Me.txtPassword2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.pwtext)
        Me.Controls.Add(Me.enterpw)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form123"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "systray1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
