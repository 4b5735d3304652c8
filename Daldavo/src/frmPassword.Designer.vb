<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPassword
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPassword))
            Me.lblPassword = New System.Windows.Forms.Label
            Me.Label1 = New System.Windows.Forms.Label
            Me.lblUserName = New System.Windows.Forms.Label
            Me.Label2 = New System.Windows.Forms.Label
            Me.btnClose = New System.Windows.Forms.Button
            Me.btnOk = New System.Windows.Forms.Button
            Me.Label3 = New System.Windows.Forms.Label
            Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.lblpls = New System.Windows.Forms.Label
            Me.txtPassWord = New System.Windows.Forms.TextBox
            Me.txtUserName = New System.Windows.Forms.TextBox
            Me.SuspendLayout()
            '
            'lblPassword
            '
            Me.lblPassword.AutoSize = True
            Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Fill
            Me.lblPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblPassword.Location = New System.Drawing.Point(0, 0)
            Me.lblPassword.Name = "lblPassword"
            Me.lblPassword.Size = New System.Drawing.Size(321, 13)
            Me.lblPassword.TabIndex = 0
            Me.lblPassword.Text = "Please wait Logging onto remote server, and validating "
            Me.lblPassword.Visible = False
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.Location = New System.Drawing.Point(39, 77)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(59, 13)
            Me.Label1.TabIndex = 13
            Me.Label1.Text = "Password :"
            '
            'lblUserName
            '
            Me.lblUserName.AutoSize = True
            Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblUserName.Location = New System.Drawing.Point(28, 53)
            Me.lblUserName.Name = "lblUserName"
            Me.lblUserName.Size = New System.Drawing.Size(70, 13)
            Me.lblUserName.TabIndex = 12
            Me.lblUserName.Text = "Login Name :"
            '
            'Label2
            '
            Me.Label2.AutoSize = True
            Me.Label2.ForeColor = System.Drawing.SystemColors.AppWorkspace
            Me.Label2.Location = New System.Drawing.Point(28, 101)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(283, 13)
            Me.Label2.TabIndex = 14
            Me.Label2.Text = "______________________________________________"
            '
            'btnClose
            '
            Me.btnClose.Location = New System.Drawing.Point(224, 126)
            Me.btnClose.Name = "btnClose"
            Me.btnClose.Size = New System.Drawing.Size(82, 22)
            Me.btnClose.TabIndex = 16
            Me.btnClose.Text = "Close"
            Me.btnClose.UseVisualStyleBackColor = True
            '
            'btnOk
            '
            Me.btnOk.Location = New System.Drawing.Point(137, 126)
            Me.btnOk.Name = "btnOk"
            Me.btnOk.Size = New System.Drawing.Size(82, 22)
            Me.btnOk.TabIndex = 15
            Me.btnOk.Text = "OK"
            Me.btnOk.UseVisualStyleBackColor = True
            '
            'Label3
            '
            Me.Label3.AutoSize = True
            Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label3.Location = New System.Drawing.Point(0, 13)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(152, 13)
            Me.Label3.TabIndex = 17
            Me.Label3.Text = "User Name and Password."
            Me.Label3.Visible = False
            '
            'ContextMenuStrip1
            '
            Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
            Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
            '
            'lblpls
            '
            Me.lblpls.AutoSize = True
            Me.lblpls.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblpls.Location = New System.Drawing.Point(0, 7)
            Me.lblpls.Name = "lblpls"
            Me.lblpls.Size = New System.Drawing.Size(280, 13)
            Me.lblpls.TabIndex = 18
            Me.lblpls.Text = "Please enter your Login Name and Password and click OK"
            '
            'txtPassWord
            '
            Me.txtPassWord.ContextMenuStrip = Me.ContextMenuStrip1
            Me.txtPassWord.Location = New System.Drawing.Point(109, 73)
            Me.txtPassWord.MaxLength = 50
            Me.txtPassWord.Name = "txtPassWord"
            Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
            Me.txtPassWord.Size = New System.Drawing.Size(197, 20)
            Me.txtPassWord.TabIndex = 2
            '
            'txtUserName
            '
            Me.txtUserName.AcceptsTab = True
            Me.txtUserName.BackColor = System.Drawing.Color.White
            Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtUserName.Location = New System.Drawing.Point(109, 46)
            Me.txtUserName.MaxLength = 50
            Me.txtUserName.Name = "txtUserName"
            Me.txtUserName.Size = New System.Drawing.Size(197, 20)
            Me.txtUserName.TabIndex = 19
            '
            'frmPassword
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(327, 161)
            Me.Controls.Add(Me.txtUserName)
            Me.Controls.Add(Me.txtPassWord)
            Me.Controls.Add(Me.lblpls)
            Me.Controls.Add(Me.Label3)
            Me.Controls.Add(Me.btnOk)
            Me.Controls.Add(Me.btnClose)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.lblUserName)
            Me.Controls.Add(Me.lblPassword)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmPassword"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Password"
            Me.ResumeLayout(False)
            Me.PerformLayout()

    End Sub
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblpls As System.Windows.Forms.Label
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
End Class
