<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Me.SplitOptions = New System.Windows.Forms.SplitContainer
        Me.tvOptions = New System.Windows.Forms.TreeView
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbColors = New System.Windows.Forms.GroupBox
        Me.btnDupZipped = New System.Windows.Forms.Button
        Me.lblDupZipped = New System.Windows.Forms.Label
        Me.btnDone = New System.Windows.Forms.Button
        Me.gbMisc = New System.Windows.Forms.GroupBox
        Me.cbLogExceptions = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtWinZip = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtExplorer = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtExtensions = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtMruMax = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCancelButton = New System.Windows.Forms.Label
        Me.btnCancelBtn = New System.Windows.Forms.Button
        Me.SplitOptions.Panel1.SuspendLayout()
        Me.SplitOptions.Panel2.SuspendLayout()
        Me.SplitOptions.SuspendLayout()
        Me.gbColors.SuspendLayout()
        Me.gbMisc.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitOptions
        '
        Me.SplitOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitOptions.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitOptions.Location = New System.Drawing.Point(0, 0)
        Me.SplitOptions.Name = "SplitOptions"
        '
        'SplitOptions.Panel1
        '
        Me.SplitOptions.Panel1.Controls.Add(Me.tvOptions)
        '
        'SplitOptions.Panel2
        '
        Me.SplitOptions.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitOptions.Panel2.Controls.Add(Me.gbColors)
        Me.SplitOptions.Panel2.Controls.Add(Me.btnDone)
        Me.SplitOptions.Panel2.Controls.Add(Me.gbMisc)
        Me.SplitOptions.Size = New System.Drawing.Size(517, 332)
        Me.SplitOptions.SplitterDistance = 172
        Me.SplitOptions.SplitterWidth = 2
        Me.SplitOptions.TabIndex = 0
        '
        'tvOptions
        '
        Me.tvOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvOptions.BackColor = System.Drawing.SystemColors.Window
        Me.tvOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvOptions.Location = New System.Drawing.Point(0, 0)
        Me.tvOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.tvOptions.Name = "tvOptions"
        Me.tvOptions.Size = New System.Drawing.Size(170, 306)
        Me.tvOptions.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(173, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbColors
        '
        Me.gbColors.Controls.Add(Me.btnCancelBtn)
        Me.gbColors.Controls.Add(Me.lblCancelButton)
        Me.gbColors.Controls.Add(Me.btnDupZipped)
        Me.gbColors.Controls.Add(Me.lblDupZipped)
        Me.gbColors.Location = New System.Drawing.Point(11, 196)
        Me.gbColors.Name = "gbColors"
        Me.gbColors.Size = New System.Drawing.Size(319, 102)
        Me.gbColors.TabIndex = 2
        Me.gbColors.TabStop = False
        Me.gbColors.Text = "Colors"
        '
        'btnDupZipped
        '
        Me.btnDupZipped.Location = New System.Drawing.Point(177, 22)
        Me.btnDupZipped.Name = "btnDupZipped"
        Me.btnDupZipped.Size = New System.Drawing.Size(24, 25)
        Me.btnDupZipped.TabIndex = 1
        Me.btnDupZipped.Text = "..."
        Me.btnDupZipped.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDupZipped.UseVisualStyleBackColor = True
        '
        'lblDupZipped
        '
        Me.lblDupZipped.AutoSize = True
        Me.lblDupZipped.Location = New System.Drawing.Point(16, 26)
        Me.lblDupZipped.Name = "lblDupZipped"
        Me.lblDupZipped.Size = New System.Drawing.Size(155, 13)
        Me.lblDupZipped.TabIndex = 0
        Me.lblDupZipped.Text = "Duplicate Zipped File Names ..."
        '
        'btnDone
        '
        Me.btnDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDone.Location = New System.Drawing.Point(92, 304)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 23)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'gbMisc
        '
        Me.gbMisc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMisc.Controls.Add(Me.cbLogExceptions)
        Me.gbMisc.Controls.Add(Me.Label5)
        Me.gbMisc.Controls.Add(Me.txtWinZip)
        Me.gbMisc.Controls.Add(Me.Label4)
        Me.gbMisc.Controls.Add(Me.txtExplorer)
        Me.gbMisc.Controls.Add(Me.Label3)
        Me.gbMisc.Controls.Add(Me.txtExtensions)
        Me.gbMisc.Controls.Add(Me.Label2)
        Me.gbMisc.Controls.Add(Me.txtMruMax)
        Me.gbMisc.Controls.Add(Me.Label1)
        Me.gbMisc.Location = New System.Drawing.Point(11, 8)
        Me.gbMisc.Margin = New System.Windows.Forms.Padding(0)
        Me.gbMisc.Name = "gbMisc"
        Me.gbMisc.Size = New System.Drawing.Size(322, 170)
        Me.gbMisc.TabIndex = 0
        Me.gbMisc.TabStop = False
        Me.gbMisc.Text = "Miscellaneous Options"
        '
        'cbLogExceptions
        '
        Me.cbLogExceptions.AutoSize = True
        Me.cbLogExceptions.Location = New System.Drawing.Point(110, 128)
        Me.cbLogExceptions.Name = "cbLogExceptions"
        Me.cbLogExceptions.Size = New System.Drawing.Size(15, 14)
        Me.cbLogExceptions.TabIndex = 9
        Me.cbLogExceptions.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Log Exceptions:"
        '
        'txtWinZip
        '
        Me.txtWinZip.Location = New System.Drawing.Point(110, 102)
        Me.txtWinZip.Name = "txtWinZip"
        Me.txtWinZip.Size = New System.Drawing.Size(150, 20)
        Me.txtWinZip.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(60, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "WinZip:"
        '
        'txtExplorer
        '
        Me.txtExplorer.Location = New System.Drawing.Point(110, 76)
        Me.txtExplorer.Name = "txtExplorer"
        Me.txtExplorer.Size = New System.Drawing.Size(150, 20)
        Me.txtExplorer.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Explorer:"
        '
        'txtExtensions
        '
        Me.txtExtensions.Location = New System.Drawing.Point(110, 50)
        Me.txtExtensions.Name = "txtExtensions"
        Me.txtExtensions.Size = New System.Drawing.Size(150, 20)
        Me.txtExtensions.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Search Extensions:"
        '
        'txtMruMax
        '
        Me.txtMruMax.Location = New System.Drawing.Point(110, 24)
        Me.txtMruMax.Name = "txtMruMax"
        Me.txtMruMax.Size = New System.Drawing.Size(50, 20)
        Me.txtMruMax.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "History Max:"
        '
        'lblCancelButton
        '
        Me.lblCancelButton.AutoSize = True
        Me.lblCancelButton.Location = New System.Drawing.Point(16, 57)
        Me.lblCancelButton.Name = "lblCancelButton"
        Me.lblCancelButton.Size = New System.Drawing.Size(86, 13)
        Me.lblCancelButton.TabIndex = 2
        Me.lblCancelButton.Text = "Cancel Button ..."
        '
        'btnCancelBtn
        '
        Me.btnCancelBtn.Location = New System.Drawing.Point(177, 53)
        Me.btnCancelBtn.Name = "btnCancelBtn"
        Me.btnCancelBtn.Size = New System.Drawing.Size(24, 25)
        Me.btnCancelBtn.TabIndex = 3
        Me.btnCancelBtn.Text = "..."
        Me.btnCancelBtn.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancelBtn.UseVisualStyleBackColor = True
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 332)
        Me.Controls.Add(Me.SplitOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.SplitOptions.Panel1.ResumeLayout(False)
        Me.SplitOptions.Panel2.ResumeLayout(False)
        Me.SplitOptions.ResumeLayout(False)
        Me.gbColors.ResumeLayout(False)
        Me.gbColors.PerformLayout()
        Me.gbMisc.ResumeLayout(False)
        Me.gbMisc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitOptions As System.Windows.Forms.SplitContainer
    Friend WithEvents tvOptions As System.Windows.Forms.TreeView
    Friend WithEvents gbMisc As System.Windows.Forms.GroupBox
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents txtMruMax As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtExtensions As System.Windows.Forms.TextBox
    Friend WithEvents txtWinZip As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtExplorer As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbColors As System.Windows.Forms.GroupBox
    Friend WithEvents btnDupZipped As System.Windows.Forms.Button
    Friend WithEvents lblDupZipped As System.Windows.Forms.Label
    Friend WithEvents cbLogExceptions As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnCancelBtn As System.Windows.Forms.Button
    Friend WithEvents lblCancelButton As System.Windows.Forms.Label
End Class
