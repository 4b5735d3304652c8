<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.tabOption = New System.Windows.Forms.TabControl()
        Me.tabEditMyRef = New System.Windows.Forms.TabPage()
        Me.btnRemoveFromList = New System.Windows.Forms.Button()
        Me.cmbEditMyRef = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tabAbout = New System.Windows.Forms.TabPage()
        Me.lblInvPath = New System.Windows.Forms.Label()
        Me.btnMore = New System.Windows.Forms.Button()
        Me.lblExcel = New System.Windows.Forms.Label()
        Me.lblWin = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.tabHelp = New System.Windows.Forms.TabPage()
        Me.btnRepository = New System.Windows.Forms.Button()
        Me.btnOnlineHelp = New System.Windows.Forms.Button()
        Me.tabProxy = New System.Windows.Forms.TabPage()
        Me.GbxProxy = New System.Windows.Forms.GroupBox()
        Me.txtport = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtPassWord = New System.Windows.Forms.TextBox()
        Me.lblPassWord = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.chkPasswordRequired = New System.Windows.Forms.CheckBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.chkProxy = New System.Windows.Forms.CheckBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lstElements = New Daldavo.RadioListBox(Me.components)
        Me.tabOption.SuspendLayout()
        Me.tabEditMyRef.SuspendLayout()
        Me.tabAbout.SuspendLayout()
        Me.tabHelp.SuspendLayout()
        Me.tabProxy.SuspendLayout()
        Me.GbxProxy.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOption
        '
        Me.tabOption.Controls.Add(Me.tabEditMyRef)
        Me.tabOption.Controls.Add(Me.tabAbout)
        Me.tabOption.Controls.Add(Me.tabHelp)
        Me.tabOption.Controls.Add(Me.tabProxy)
        Me.tabOption.Location = New System.Drawing.Point(9, 12)
        Me.tabOption.Name = "tabOption"
        Me.tabOption.SelectedIndex = 0
        Me.tabOption.ShowToolTips = True
        Me.tabOption.Size = New System.Drawing.Size(298, 244)
        Me.tabOption.TabIndex = 0
        '
        'tabEditMyRef
        '
        Me.tabEditMyRef.BackColor = System.Drawing.SystemColors.Control
        Me.tabEditMyRef.Controls.Add(Me.lstElements)
        Me.tabEditMyRef.Controls.Add(Me.btnRemoveFromList)
        Me.tabEditMyRef.Controls.Add(Me.cmbEditMyRef)
        Me.tabEditMyRef.Location = New System.Drawing.Point(4, 22)
        Me.tabEditMyRef.Name = "tabEditMyRef"
        Me.tabEditMyRef.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEditMyRef.Size = New System.Drawing.Size(290, 218)
        Me.tabEditMyRef.TabIndex = 0
        Me.tabEditMyRef.Text = "Edit My Ref. Data"
        Me.tabEditMyRef.ToolTipText = "Edit My Ref. Data"
        '
        'btnRemoveFromList
        '
        Me.btnRemoveFromList.Location = New System.Drawing.Point(11, 138)
        Me.btnRemoveFromList.Name = "btnRemoveFromList"
        Me.btnRemoveFromList.Size = New System.Drawing.Size(121, 22)
        Me.btnRemoveFromList.TabIndex = 2
        Me.btnRemoveFromList.Text = "Remove From List"
        Me.btnRemoveFromList.UseVisualStyleBackColor = True
        '
        'cmbEditMyRef
        '
        Me.cmbEditMyRef.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbEditMyRef.FormattingEnabled = True
        Me.cmbEditMyRef.Location = New System.Drawing.Point(11, 35)
        Me.cmbEditMyRef.Name = "cmbEditMyRef"
        Me.cmbEditMyRef.Size = New System.Drawing.Size(265, 21)
        Me.cmbEditMyRef.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'tabAbout
        '
        Me.tabAbout.BackColor = System.Drawing.SystemColors.Control
        Me.tabAbout.Controls.Add(Me.lblInvPath)
        Me.tabAbout.Controls.Add(Me.btnMore)
        Me.tabAbout.Controls.Add(Me.lblExcel)
        Me.tabAbout.Controls.Add(Me.lblWin)
        Me.tabAbout.Controls.Add(Me.lblVersion)
        Me.tabAbout.Location = New System.Drawing.Point(4, 22)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbout.Size = New System.Drawing.Size(290, 218)
        Me.tabAbout.TabIndex = 1
        Me.tabAbout.Text = "About"
        Me.tabAbout.ToolTipText = "About"
        '
        'lblInvPath
        '
        Me.lblInvPath.Location = New System.Drawing.Point(15, 89)
        Me.lblInvPath.Name = "lblInvPath"
        Me.lblInvPath.Size = New System.Drawing.Size(258, 40)
        Me.lblInvPath.TabIndex = 3
        Me.lblInvPath.Text = "Label4"
        '
        'btnMore
        '
        Me.btnMore.Location = New System.Drawing.Point(179, 180)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(82, 22)
        Me.btnMore.TabIndex = 1
        Me.btnMore.Text = "More"
        Me.btnMore.UseVisualStyleBackColor = True
        '
        'lblExcel
        '
        Me.lblExcel.Location = New System.Drawing.Point(15, 66)
        Me.lblExcel.Name = "lblExcel"
        Me.lblExcel.Size = New System.Drawing.Size(258, 13)
        Me.lblExcel.TabIndex = 2
        Me.lblExcel.Text = "Label3"
        '
        'lblWin
        '
        Me.lblWin.Location = New System.Drawing.Point(15, 43)
        Me.lblWin.Name = "lblWin"
        Me.lblWin.Size = New System.Drawing.Size(258, 13)
        Me.lblWin.TabIndex = 1
        Me.lblWin.Text = "Label2"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(15, 20)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(258, 13)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Label1"
        '
        'tabHelp
        '
        Me.tabHelp.BackColor = System.Drawing.SystemColors.Control
        Me.tabHelp.Controls.Add(Me.btnRepository)
        Me.tabHelp.Controls.Add(Me.btnOnlineHelp)
        Me.tabHelp.Location = New System.Drawing.Point(4, 22)
        Me.tabHelp.Name = "tabHelp"
        Me.tabHelp.Size = New System.Drawing.Size(290, 218)
        Me.tabHelp.TabIndex = 2
        Me.tabHelp.Text = "Help"
        Me.tabHelp.ToolTipText = "Help"
        '
        'btnRepository
        '
        Me.btnRepository.Location = New System.Drawing.Point(25, 97)
        Me.btnRepository.Name = "btnRepository"
        Me.btnRepository.Size = New System.Drawing.Size(91, 27)
        Me.btnRepository.TabIndex = 2
        Me.btnRepository.Text = "Repository"
        Me.btnRepository.UseVisualStyleBackColor = True
        '
        'btnOnlineHelp
        '
        Me.btnOnlineHelp.Location = New System.Drawing.Point(25, 49)
        Me.btnOnlineHelp.Name = "btnOnlineHelp"
        Me.btnOnlineHelp.Size = New System.Drawing.Size(91, 27)
        Me.btnOnlineHelp.TabIndex = 1
        Me.btnOnlineHelp.Text = "Online Help"
        Me.btnOnlineHelp.UseVisualStyleBackColor = True
        '
        'tabProxy
        '
        Me.tabProxy.BackColor = System.Drawing.SystemColors.Control
        Me.tabProxy.Controls.Add(Me.GbxProxy)
        Me.tabProxy.Location = New System.Drawing.Point(4, 22)
        Me.tabProxy.Name = "tabProxy"
        Me.tabProxy.Size = New System.Drawing.Size(290, 218)
        Me.tabProxy.TabIndex = 3
        Me.tabProxy.Text = "Proxy"
        Me.tabProxy.ToolTipText = "Proxy"
        '
        'GbxProxy
        '
        Me.GbxProxy.Controls.Add(Me.txtport)
        Me.GbxProxy.Controls.Add(Me.txtAddress)
        Me.GbxProxy.Controls.Add(Me.txtUserName)
        Me.GbxProxy.Controls.Add(Me.txtPassWord)
        Me.GbxProxy.Controls.Add(Me.lblPassWord)
        Me.GbxProxy.Controls.Add(Me.lblUserName)
        Me.GbxProxy.Controls.Add(Me.chkPasswordRequired)
        Me.GbxProxy.Controls.Add(Me.lblPort)
        Me.GbxProxy.Controls.Add(Me.lblAddress)
        Me.GbxProxy.Controls.Add(Me.chkProxy)
        Me.GbxProxy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxProxy.Location = New System.Drawing.Point(3, 13)
        Me.GbxProxy.Name = "GbxProxy"
        Me.GbxProxy.Size = New System.Drawing.Size(273, 193)
        Me.GbxProxy.TabIndex = 0
        Me.GbxProxy.TabStop = False
        Me.GbxProxy.Text = "Proxy Settings"
        '
        'txtport
        '
        Me.txtport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtport.Location = New System.Drawing.Point(76, 68)
        Me.txtport.MaxLength = 50
        Me.txtport.Name = "txtport"
        Me.txtport.Size = New System.Drawing.Size(95, 20)
        Me.txtport.TabIndex = 3
        '
        'txtAddress
        '
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(76, 42)
        Me.txtAddress.MaxLength = 50
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(183, 20)
        Me.txtAddress.TabIndex = 2
        '
        'txtUserName
        '
        Me.txtUserName.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(76, 137)
        Me.txtUserName.MaxLength = 50
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(183, 20)
        Me.txtUserName.TabIndex = 5
        '
        'txtPassWord
        '
        Me.txtPassWord.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtPassWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassWord.Location = New System.Drawing.Point(76, 163)
        Me.txtPassWord.MaxLength = 50
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassWord.Size = New System.Drawing.Size(183, 20)
        Me.txtPassWord.TabIndex = 6
        '
        'lblPassWord
        '
        Me.lblPassWord.AutoSize = True
        Me.lblPassWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassWord.Location = New System.Drawing.Point(10, 167)
        Me.lblPassWord.Name = "lblPassWord"
        Me.lblPassWord.Size = New System.Drawing.Size(59, 13)
        Me.lblPassWord.TabIndex = 9
        Me.lblPassWord.Text = "Password :"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(3, 141)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(66, 13)
        Me.lblUserName.TabIndex = 8
        Me.lblUserName.Text = "User Name :"
        '
        'chkPasswordRequired
        '
        Me.chkPasswordRequired.AutoSize = True
        Me.chkPasswordRequired.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPasswordRequired.Location = New System.Drawing.Point(24, 105)
        Me.chkPasswordRequired.Name = "chkPasswordRequired"
        Me.chkPasswordRequired.Size = New System.Drawing.Size(118, 17)
        Me.chkPasswordRequired.TabIndex = 4
        Me.chkPasswordRequired.Text = "Password Required"
        Me.chkPasswordRequired.UseVisualStyleBackColor = True
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort.Location = New System.Drawing.Point(37, 72)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(32, 13)
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Port :"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(18, 45)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(51, 13)
        Me.lblAddress.TabIndex = 1
        Me.lblAddress.Text = "Address :"
        '
        'chkProxy
        '
        Me.chkProxy.AutoSize = True
        Me.chkProxy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProxy.Location = New System.Drawing.Point(24, 22)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(108, 17)
        Me.chkProxy.TabIndex = 1
        Me.chkProxy.Text = "Use Proxy Server"
        Me.chkProxy.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(136, 265)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(82, 22)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(224, 265)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(82, 22)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lstElements
        '
        Me.lstElements.BackColor = System.Drawing.SystemColors.Window
        Me.lstElements.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstElements.FormattingEnabled = True
        Me.lstElements.Location = New System.Drawing.Point(11, 62)
        Me.lstElements.Name = "lstElements"
        Me.lstElements.Size = New System.Drawing.Size(265, 69)
        Me.lstElements.TabIndex = 4
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 291)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.tabOption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.tabOption.ResumeLayout(False)
        Me.tabEditMyRef.ResumeLayout(False)
        Me.tabAbout.ResumeLayout(False)
        Me.tabHelp.ResumeLayout(False)
        Me.tabProxy.ResumeLayout(False)
        Me.GbxProxy.ResumeLayout(False)
        Me.GbxProxy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabOption As System.Windows.Forms.TabControl
    Friend WithEvents tabEditMyRef As System.Windows.Forms.TabPage
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage
    Friend WithEvents tabHelp As System.Windows.Forms.TabPage
    Friend WithEvents tabProxy As System.Windows.Forms.TabPage
    Friend WithEvents cmbEditMyRef As System.Windows.Forms.ComboBox
    Friend WithEvents btnRemoveFromList As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnMore As System.Windows.Forms.Button
    Friend WithEvents btnRepository As System.Windows.Forms.Button
    Friend WithEvents btnOnlineHelp As System.Windows.Forms.Button
    Friend WithEvents GbxProxy As System.Windows.Forms.GroupBox
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassWord As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents chkPasswordRequired As System.Windows.Forms.CheckBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lstElements As Daldavo.RadioListBox
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtport As System.Windows.Forms.TextBox
    Friend WithEvents lblInvPath As System.Windows.Forms.Label
    Friend WithEvents lblExcel As System.Windows.Forms.Label
    Friend WithEvents lblWin As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label

End Class
