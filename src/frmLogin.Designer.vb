<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.OK_PB = New System.Windows.Forms.Button
        Me.Exit_PB = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PW_Txt = New System.Windows.Forms.TextBox
        Me.RPW_Txt = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetCATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pbReset = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNewAccount = New System.Windows.Forms.TextBox
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_PB
        '
        Me.OK_PB.Location = New System.Drawing.Point(15, 100)
        Me.OK_PB.Name = "OK_PB"
        Me.OK_PB.Size = New System.Drawing.Size(87, 22)
        Me.OK_PB.TabIndex = 2
        Me.OK_PB.Text = "Continue"
        Me.OK_PB.UseVisualStyleBackColor = True
        '
        'Exit_PB
        '
        Me.Exit_PB.Location = New System.Drawing.Point(115, 100)
        Me.Exit_PB.Name = "Exit_PB"
        Me.Exit_PB.Size = New System.Drawing.Size(93, 22)
        Me.Exit_PB.TabIndex = 3
        Me.Exit_PB.Text = "Cancel"
        Me.Exit_PB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Password"
        '
        'PW_Txt
        '
        Me.PW_Txt.Location = New System.Drawing.Point(106, 42)
        Me.PW_Txt.Name = "PW_Txt"
        Me.PW_Txt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PW_Txt.Size = New System.Drawing.Size(102, 20)
        Me.PW_Txt.TabIndex = 0
        '
        'RPW_Txt
        '
        Me.RPW_Txt.Location = New System.Drawing.Point(106, 68)
        Me.RPW_Txt.Name = "RPW_Txt"
        Me.RPW_Txt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.RPW_Txt.Size = New System.Drawing.Size(102, 20)
        Me.RPW_Txt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Retype Password"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(355, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetCATToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ResetCATToolStripMenuItem
        '
        Me.ResetCATToolStripMenuItem.Name = "ResetCATToolStripMenuItem"
        Me.ResetCATToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.ResetCATToolStripMenuItem.Text = "Reset CAT"
        '
        'pbReset
        '
        Me.pbReset.Location = New System.Drawing.Point(214, 100)
        Me.pbReset.Name = "pbReset"
        Me.pbReset.Size = New System.Drawing.Size(87, 22)
        Me.pbReset.TabIndex = 8
        Me.pbReset.Text = "Reset"
        Me.pbReset.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(325, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "When using Email deployment, paste your new Account string here:"
        '
        'txtNewAccount
        '
        Me.txtNewAccount.Location = New System.Drawing.Point(15, 166)
        Me.txtNewAccount.Name = "txtNewAccount"
        Me.txtNewAccount.Size = New System.Drawing.Size(322, 20)
        Me.txtNewAccount.TabIndex = 10
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 198)
        Me.Controls.Add(Me.txtNewAccount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pbReset)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RPW_Txt)
        Me.Controls.Add(Me.PW_Txt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Exit_PB)
        Me.Controls.Add(Me.OK_PB)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.Text = "Login "
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_PB As System.Windows.Forms.Button
    Friend WithEvents Exit_PB As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PW_Txt As System.Windows.Forms.TextBox
    Friend WithEvents RPW_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetCATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbReset As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNewAccount As System.Windows.Forms.TextBox
End Class
