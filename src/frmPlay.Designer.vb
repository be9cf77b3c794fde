<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlay))
        Me.cboPlay = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabNormalRecordFile = New System.Windows.Forms.TabPage
        Me.lstNormalFile = New System.Windows.Forms.ListBox
        Me.tabMotionRecordingFile = New System.Windows.Forms.TabPage
        Me.lstMotionFile = New System.Windows.Forms.ListBox
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.cboSelectFileType = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpStop = New System.Windows.Forms.DateTimePicker
        Me.cboStopHour = New System.Windows.Forms.ComboBox
        Me.lblStop = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblStart = New System.Windows.Forms.Label
        Me.cboStartHour = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.TabControl1.SuspendLayout()
        Me.tabNormalRecordFile.SuspendLayout()
        Me.tabMotionRecordingFile.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboPlay
        '
        Me.cboPlay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlay.FormattingEnabled = True
        Me.cboPlay.Location = New System.Drawing.Point(12, 12)
        Me.cboPlay.Name = "cboPlay"
        Me.cboPlay.Size = New System.Drawing.Size(255, 20)
        Me.cboPlay.TabIndex = 10
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(466, 291)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 25)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabNormalRecordFile)
        Me.TabControl1.Controls.Add(Me.tabMotionRecordingFile)
        Me.TabControl1.Location = New System.Drawing.Point(12, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(255, 278)
        Me.TabControl1.TabIndex = 15
        '
        'tabNormalRecordFile
        '
        Me.tabNormalRecordFile.Controls.Add(Me.lstNormalFile)
        Me.tabNormalRecordFile.Location = New System.Drawing.Point(4, 21)
        Me.tabNormalRecordFile.Name = "tabNormalRecordFile"
        Me.tabNormalRecordFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNormalRecordFile.Size = New System.Drawing.Size(247, 253)
        Me.tabNormalRecordFile.TabIndex = 0
        Me.tabNormalRecordFile.Text = "Normal recording file"
        Me.tabNormalRecordFile.UseVisualStyleBackColor = True
        '
        'lstNormalFile
        '
        Me.lstNormalFile.FormattingEnabled = True
        Me.lstNormalFile.ItemHeight = 12
        Me.lstNormalFile.Location = New System.Drawing.Point(3, 2)
        Me.lstNormalFile.Name = "lstNormalFile"
        Me.lstNormalFile.Size = New System.Drawing.Size(241, 244)
        Me.lstNormalFile.TabIndex = 0
        '
        'tabMotionRecordingFile
        '
        Me.tabMotionRecordingFile.Controls.Add(Me.lstMotionFile)
        Me.tabMotionRecordingFile.Location = New System.Drawing.Point(4, 21)
        Me.tabMotionRecordingFile.Name = "tabMotionRecordingFile"
        Me.tabMotionRecordingFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMotionRecordingFile.Size = New System.Drawing.Size(247, 253)
        Me.tabMotionRecordingFile.TabIndex = 1
        Me.tabMotionRecordingFile.Text = "Motion recording file"
        Me.tabMotionRecordingFile.UseVisualStyleBackColor = True
        '
        'lstMotionFile
        '
        Me.lstMotionFile.FormattingEnabled = True
        Me.lstMotionFile.ItemHeight = 12
        Me.lstMotionFile.Location = New System.Drawing.Point(3, 4)
        Me.lstMotionFile.Name = "lstMotionFile"
        Me.lstMotionFile.Size = New System.Drawing.Size(241, 244)
        Me.lstMotionFile.TabIndex = 1
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(203, 217)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(53, 25)
        Me.btnRefresh.TabIndex = 34
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'cboSelectFileType
        '
        Me.cboSelectFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectFileType.FormattingEnabled = True
        Me.cboSelectFileType.Location = New System.Drawing.Point(10, 12)
        Me.cboSelectFileType.Name = "cboSelectFileType"
        Me.cboSelectFileType.Size = New System.Drawing.Size(245, 20)
        Me.cboSelectFileType.TabIndex = 35
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.cboSelectFileType)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Location = New System.Drawing.Point(280, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 248)
        Me.Panel1.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(10, 47)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(246, 164)
        Me.Panel2.TabIndex = 36
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.dtpStop)
        Me.Panel4.Controls.Add(Me.cboStopHour)
        Me.Panel4.Controls.Add(Me.lblStop)
        Me.Panel4.Location = New System.Drawing.Point(4, 82)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(236, 70)
        Me.Panel4.TabIndex = 45
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(66, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 12)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(160, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Hour"
        '
        'dtpStop
        '
        Me.dtpStop.Location = New System.Drawing.Point(24, 32)
        Me.dtpStop.Name = "dtpStop"
        Me.dtpStop.Size = New System.Drawing.Size(132, 22)
        Me.dtpStop.TabIndex = 45
        '
        'cboStopHour
        '
        Me.cboStopHour.FormattingEnabled = True
        Me.cboStopHour.Location = New System.Drawing.Point(162, 32)
        Me.cboStopHour.Name = "cboStopHour"
        Me.cboStopHour.Size = New System.Drawing.Size(53, 20)
        Me.cboStopHour.TabIndex = 46
        '
        'lblStop
        '
        Me.lblStop.AutoSize = True
        Me.lblStop.Location = New System.Drawing.Point(4, 4)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(29, 12)
        Me.lblStop.TabIndex = 44
        Me.lblStop.Text = "Stop:"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblStart)
        Me.Panel3.Controls.Add(Me.cboStartHour)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.dtpStart)
        Me.Panel3.Location = New System.Drawing.Point(4, 6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 70)
        Me.Panel3.TabIndex = 44
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(4, 4)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(29, 12)
        Me.lblStart.TabIndex = 42
        Me.lblStart.Text = "Start:"
        '
        'cboStartHour
        '
        Me.cboStartHour.FormattingEnabled = True
        Me.cboStartHour.Location = New System.Drawing.Point(159, 36)
        Me.cboStartHour.Name = "cboStartHour"
        Me.cboStartHour.Size = New System.Drawing.Size(53, 20)
        Me.cboStartHour.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(160, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Hour"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(66, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 12)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Date"
        '
        'dtpStart
        '
        Me.dtpStart.Location = New System.Drawing.Point(20, 36)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(133, 22)
        Me.dtpStart.TabIndex = 43
        '
        'frmPlay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 328)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboPlay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlay"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a recording file to playback"
        Me.TabControl1.ResumeLayout(False)
        Me.tabNormalRecordFile.ResumeLayout(False)
        Me.tabMotionRecordingFile.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboPlay As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabNormalRecordFile As System.Windows.Forms.TabPage
    Friend WithEvents lstNormalFile As System.Windows.Forms.ListBox
    Friend WithEvents tabMotionRecordingFile As System.Windows.Forms.TabPage
    Friend WithEvents lstMotionFile As System.Windows.Forms.ListBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents cboSelectFileType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboStopHour As System.Windows.Forms.ComboBox
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents cboStartHour As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
End Class
