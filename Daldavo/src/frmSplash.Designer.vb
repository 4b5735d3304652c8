<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.lblCommon = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lnkdaldavo = New System.Windows.Forms.LinkLabel
        Me.lblcopyright = New System.Windows.Forms.Label
        Me.lblInternational = New System.Windows.Forms.Label
        Me.lblproctected = New System.Windows.Forms.Label
        Me.picbxWelcome = New System.Windows.Forms.PictureBox
        CType(Me.picbxWelcome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCommon
        '
        Me.lblCommon.AutoSize = True
        Me.lblCommon.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommon.Location = New System.Drawing.Point(6, 59)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(283, 19)
        Me.lblCommon.TabIndex = 0
        Me.lblCommon.Text = "Common Standard, Common Sense"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(6, 86)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(119, 14)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = " Version:2 ,   Release:3"
        '
        'lnkdaldavo
        '
        Me.lnkdaldavo.AutoSize = True
        Me.lnkdaldavo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkdaldavo.Location = New System.Drawing.Point(6, 118)
        Me.lnkdaldavo.Name = "lnkdaldavo"
        Me.lnkdaldavo.Size = New System.Drawing.Size(107, 14)
        Me.lnkdaldavo.TabIndex = 2
        Me.lnkdaldavo.TabStop = True
        Me.lnkdaldavo.Text = "www.daldavo.example"
        '
        'lblcopyright
        '
        Me.lblcopyright.AutoSize = True
        Me.lblcopyright.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcopyright.Location = New System.Drawing.Point(6, 151)
        Me.lblcopyright.Name = "lblcopyright"
        Me.lblcopyright.Size = New System.Drawing.Size(252, 14)
        Me.lblcopyright.TabIndex = 3
        Me.lblcopyright.Text = "Copyright © 2012 Contoso Marine Association. "
        '
        'lblInternational
        '
        Me.lblInternational.AutoSize = True
        Me.lblInternational.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInternational.Location = New System.Drawing.Point(6, 164)
        Me.lblInternational.Name = "lblInternational"
        Me.lblInternational.Size = New System.Drawing.Size(99, 14)
        Me.lblInternational.TabIndex = 4
        Me.lblInternational.Text = "All rights reserved."
        '
        'lblproctected
        '
        Me.lblproctected.AutoSize = True
        Me.lblproctected.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblproctected.Location = New System.Drawing.Point(6, 177)
        Me.lblproctected.Name = "lblproctected"
        Me.lblproctected.Size = New System.Drawing.Size(327, 14)
        Me.lblproctected.TabIndex = 5
        Me.lblproctected.Text = "This software is protected by UK and international copyright laws."
        '
        'picbxWelcome
        '
        Me.picbxWelcome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picbxWelcome.Image = CType(resources.GetObject("picbxWelcome.Image"), System.Drawing.Image)
        Me.picbxWelcome.Location = New System.Drawing.Point(-1, -2)
        Me.picbxWelcome.Name = "picbxWelcome"
        Me.picbxWelcome.Size = New System.Drawing.Size(347, 53)
        Me.picbxWelcome.TabIndex = 6
        Me.picbxWelcome.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(343, 195)
        Me.Controls.Add(Me.picbxWelcome)
        Me.Controls.Add(Me.lblproctected)
        Me.Controls.Add(Me.lblInternational)
        Me.Controls.Add(Me.lblcopyright)
        Me.Controls.Add(Me.lnkdaldavo)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCommon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome to Daldavo"
        CType(Me.picbxWelcome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lnkdaldavo As System.Windows.Forms.LinkLabel
    Friend WithEvents lblcopyright As System.Windows.Forms.Label
    Friend WithEvents lblInternational As System.Windows.Forms.Label
    Friend WithEvents lblproctected As System.Windows.Forms.Label
    Friend WithEvents picbxWelcome As System.Windows.Forms.PictureBox
End Class
