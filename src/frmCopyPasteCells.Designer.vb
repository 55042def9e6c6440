<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopyPasteCells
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopyPasteCells))
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.cboWindow = New System.Windows.Forms.ComboBox()
        Me.btnIcrement = New System.Windows.Forms.CheckBox()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdPaste = New System.Windows.Forms.Button()
        Me.cmdDuplicates = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtItem
        '
        Me.txtItem.BackColor = System.Drawing.SystemColors.Control
        Me.txtItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItem.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.txtItem.Location = New System.Drawing.Point(12, 42)
        Me.txtItem.Multiline = True
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(330, 21)
        Me.txtItem.TabIndex = 7
        '
        'lstItems
        '
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(12, 69)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(330, 290)
        Me.lstItems.TabIndex = 6
        '
        'cboWindow
        '
        Me.cboWindow.FormattingEnabled = True
        Me.cboWindow.Location = New System.Drawing.Point(12, 12)
        Me.cboWindow.Name = "cboWindow"
        Me.cboWindow.Size = New System.Drawing.Size(330, 21)
        Me.cboWindow.TabIndex = 9
        Me.cboWindow.Text = "Select the Window Name"
        '
        'btnIcrement
        '
        Me.btnIcrement.AutoSize = True
        Me.btnIcrement.Location = New System.Drawing.Point(12, 365)
        Me.btnIcrement.Name = "btnIcrement"
        Me.btnIcrement.Size = New System.Drawing.Size(118, 17)
        Me.btnIcrement.TabIndex = 11
        Me.btnIcrement.Text = "Increment on Paste"
        Me.btnIcrement.UseVisualStyleBackColor = True
        '
        'cmdCopy
        '
        Me.cmdCopy.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdCopy.FlatAppearance.BorderSize = 0
        Me.cmdCopy.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdCopy.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCopy.Image = My.Resources.Resources.clip_copy1
        Me.cmdCopy.Location = New System.Drawing.Point(345, 39)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(35, 35)
        Me.cmdCopy.TabIndex = 12
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmdRefresh
        '
        Me.cmdRefresh.FlatAppearance.BorderSize = 0
        Me.cmdRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Image = My.Resources.Resources.refresh
        Me.cmdRefresh.Location = New System.Drawing.Point(345, 3)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(35, 35)
        Me.cmdRefresh.TabIndex = 10
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdPaste
        '
        Me.cmdPaste.FlatAppearance.BorderSize = 0
        Me.cmdPaste.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdPaste.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPaste.Image = My.Resources.Resources.clip_paste
        Me.cmdPaste.Location = New System.Drawing.Point(348, 324)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(35, 35)
        Me.cmdPaste.TabIndex = 8
        Me.cmdPaste.UseVisualStyleBackColor = True
        '
        'cmdDuplicates
        '
        Me.cmdDuplicates.FlatAppearance.BorderSize = 0
        Me.cmdDuplicates.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdDuplicates.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdDuplicates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDuplicates.Image = My.Resources.Resources.remove_duplicates
        Me.cmdDuplicates.Location = New System.Drawing.Point(348, 242)
        Me.cmdDuplicates.Name = "cmdDuplicates"
        Me.cmdDuplicates.Size = New System.Drawing.Size(35, 35)
        Me.cmdDuplicates.TabIndex = 5
        Me.cmdDuplicates.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.FlatAppearance.BorderSize = 0
        Me.cmdClear.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdClear.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClear.Image = My.Resources.Resources.list_remove
        Me.cmdClear.Location = New System.Drawing.Point(348, 201)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(35, 35)
        Me.cmdClear.TabIndex = 5
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdLoad
        '
        Me.cmdLoad.FlatAppearance.BorderSize = 0
        Me.cmdLoad.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdLoad.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmdLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLoad.Image = My.Resources.Resources.list_add
        Me.cmdLoad.Location = New System.Drawing.Point(348, 283)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(35, 35)
        Me.cmdLoad.TabIndex = 5
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'frmCopyPasteCells
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(399, 393)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.btnIcrement)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cboWindow)
        Me.Controls.Add(Me.cmdPaste)
        Me.Controls.Add(Me.txtItem)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.cmdDuplicates)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdLoad)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCopyPasteCells"
        Me.Text = "valmetro List Copy Paste..."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdPaste As System.Windows.Forms.Button
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents cboWindow As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents btnIcrement As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdDuplicates As System.Windows.Forms.Button

End Class
