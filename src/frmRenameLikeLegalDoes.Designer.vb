<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRenameLikeLegalDoes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRenameLikeLegalDoes))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.cmbDateFormat = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDateJustificationRight = New System.Windows.Forms.CheckBox()
        Me.chkDateJustificationLeft = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFileFormat = New System.Windows.Forms.ComboBox()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.btnUninstall = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Language"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(84, 4)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(132, 21)
        Me.cmbLanguage.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbLanguage, "Select preferred context menu language")
        '
        'cmbDateFormat
        '
        Me.cmbDateFormat.FormattingEnabled = True
        Me.cmbDateFormat.Location = New System.Drawing.Point(84, 28)
        Me.cmbDateFormat.Name = "cmbDateFormat"
        Me.cmbDateFormat.Size = New System.Drawing.Size(132, 21)
        Me.cmbDateFormat.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbDateFormat, "Select preferred date format for renaming action.")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDateJustificationRight)
        Me.GroupBox1.Controls.Add(Me.chkDateJustificationLeft)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 76)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date Justification"
        '
        'chkDateJustificationRight
        '
        Me.chkDateJustificationRight.AutoSize = True
        Me.chkDateJustificationRight.Location = New System.Drawing.Point(12, 48)
        Me.chkDateJustificationRight.Name = "chkDateJustificationRight"
        Me.chkDateJustificationRight.Size = New System.Drawing.Size(168, 17)
        Me.chkDateJustificationRight.TabIndex = 6
        Me.chkDateJustificationRight.Text = "filename_yyyyMMdd.txt (suffix)"
        Me.chkDateJustificationRight.UseVisualStyleBackColor = True
        '
        'chkDateJustificationLeft
        '
        Me.chkDateJustificationLeft.AutoSize = True
        Me.chkDateJustificationLeft.Checked = True
        Me.chkDateJustificationLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateJustificationLeft.Location = New System.Drawing.Point(12, 24)
        Me.chkDateJustificationLeft.Name = "chkDateJustificationLeft"
        Me.chkDateJustificationLeft.Size = New System.Drawing.Size(169, 17)
        Me.chkDateJustificationLeft.TabIndex = 5
        Me.chkDateJustificationLeft.Text = "yyyyMMdd_filename.txt (prefix)"
        Me.chkDateJustificationLeft.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Date Format"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "File Format"
        '
        'cmbFileFormat
        '
        Me.cmbFileFormat.FormattingEnabled = True
        Me.cmbFileFormat.Location = New System.Drawing.Point(84, 140)
        Me.cmbFileFormat.Name = "cmbFileFormat"
        Me.cmbFileFormat.Size = New System.Drawing.Size(132, 21)
        Me.cmbFileFormat.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmbFileFormat, "Select preferred file type(s) for renaming action." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Specify the extensions single OR" &
        " multi (komma separated).")
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(232, 4)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(64, 28)
        Me.btnInstall.TabIndex = 8
        Me.btnInstall.Text = "Install"
        Me.ToolTip1.SetToolTip(Me.btnInstall, "Install or Update registry settings on system.")
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'btnUninstall
        '
        Me.btnUninstall.Location = New System.Drawing.Point(232, 36)
        Me.btnUninstall.Name = "btnUninstall"
        Me.btnUninstall.Size = New System.Drawing.Size(64, 28)
        Me.btnUninstall.TabIndex = 9
        Me.btnUninstall.Text = "Uninstall"
        Me.ToolTip1.SetToolTip(Me.btnUninstall, "Uninstall registry settings from system.")
        Me.btnUninstall.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(232, 76)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(64, 28)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.btnExit, "Exit application only.")
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmRenameLikeLegalDoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 172)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnUninstall)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbFileFormat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmbDateFormat)
        Me.Controls.Add(Me.cmbLanguage)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRenameLikeLegalDoes"
        Me.Text = "Rename like Legal does..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDateJustificationLeft As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateJustificationRight As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbFileFormat As System.Windows.Forms.ComboBox
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents btnUninstall As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
