<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddDateSchedule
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
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.grpStop = New System.Windows.Forms.GroupBox
        Me.lblMinute2 = New System.Windows.Forms.Label
        Me.lblHour2 = New System.Windows.Forms.Label
        Me.lblDate2 = New System.Windows.Forms.Label
        Me.nudStopMinute = New System.Windows.Forms.NumericUpDown
        Me.nudStopHour = New System.Windows.Forms.NumericUpDown
        Me.dtpStop = New System.Windows.Forms.DateTimePicker
        Me.grpStart = New System.Windows.Forms.GroupBox
        Me.lblMinute1 = New System.Windows.Forms.Label
        Me.lblHour1 = New System.Windows.Forms.Label
        Me.lblDate1 = New System.Windows.Forms.Label
        Me.nudStartMinute = New System.Windows.Forms.NumericUpDown
        Me.nudStartHour = New System.Windows.Forms.NumericUpDown
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox9.SuspendLayout()
        Me.grpStop.SuspendLayout()
        CType(Me.nudStopMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStopHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStart.SuspendLayout()
        CType(Me.nudStartMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.grpStop)
        Me.GroupBox9.Controls.Add(Me.grpStart)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(460, 195)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        '
        'grpStop
        '
        Me.grpStop.Controls.Add(Me.lblMinute2)
        Me.grpStop.Controls.Add(Me.lblHour2)
        Me.grpStop.Controls.Add(Me.lblDate2)
        Me.grpStop.Controls.Add(Me.nudStopMinute)
        Me.grpStop.Controls.Add(Me.nudStopHour)
        Me.grpStop.Controls.Add(Me.dtpStop)
        Me.grpStop.Location = New System.Drawing.Point(10, 105)
        Me.grpStop.Name = "grpStop"
        Me.grpStop.Size = New System.Drawing.Size(438, 80)
        Me.grpStop.TabIndex = 5
        Me.grpStop.TabStop = False
        Me.grpStop.Text = "Stop"
        '
        'lblMinute2
        '
        Me.lblMinute2.AutoSize = True
        Me.lblMinute2.Location = New System.Drawing.Point(370, 18)
        Me.lblMinute2.Name = "lblMinute2"
        Me.lblMinute2.Size = New System.Drawing.Size(38, 12)
        Me.lblMinute2.TabIndex = 12
        Me.lblMinute2.Text = "Minute"
        '
        'lblHour2
        '
        Me.lblHour2.AutoSize = True
        Me.lblHour2.Location = New System.Drawing.Point(295, 18)
        Me.lblHour2.Name = "lblHour2"
        Me.lblHour2.Size = New System.Drawing.Size(29, 12)
        Me.lblHour2.TabIndex = 11
        Me.lblHour2.Text = "Hour"
        '
        'lblDate2
        '
        Me.lblDate2.AutoSize = True
        Me.lblDate2.Location = New System.Drawing.Point(21, 18)
        Me.lblDate2.Name = "lblDate2"
        Me.lblDate2.Size = New System.Drawing.Size(26, 12)
        Me.lblDate2.TabIndex = 10
        Me.lblDate2.Text = "Date"
        '
        'nudStopMinute
        '
        Me.nudStopMinute.Location = New System.Drawing.Point(372, 36)
        Me.nudStopMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudStopMinute.Name = "nudStopMinute"
        Me.nudStopMinute.Size = New System.Drawing.Size(39, 22)
        Me.nudStopMinute.TabIndex = 8
        Me.nudStopMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudStopHour
        '
        Me.nudStopHour.Location = New System.Drawing.Point(297, 36)
        Me.nudStopHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudStopHour.Name = "nudStopHour"
        Me.nudStopHour.Size = New System.Drawing.Size(39, 22)
        Me.nudStopHour.TabIndex = 7
        Me.nudStopHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpStop
        '
        Me.dtpStop.Location = New System.Drawing.Point(17, 36)
        Me.dtpStop.Name = "dtpStop"
        Me.dtpStop.Size = New System.Drawing.Size(260, 22)
        Me.dtpStop.TabIndex = 6
        '
        'grpStart
        '
        Me.grpStart.Controls.Add(Me.lblMinute1)
        Me.grpStart.Controls.Add(Me.lblHour1)
        Me.grpStart.Controls.Add(Me.lblDate1)
        Me.grpStart.Controls.Add(Me.nudStartMinute)
        Me.grpStart.Controls.Add(Me.nudStartHour)
        Me.grpStart.Controls.Add(Me.dtpStart)
        Me.grpStart.Location = New System.Drawing.Point(10, 19)
        Me.grpStart.Name = "grpStart"
        Me.grpStart.Size = New System.Drawing.Size(438, 80)
        Me.grpStart.TabIndex = 1
        Me.grpStart.TabStop = False
        Me.grpStart.Text = "Start"
        '
        'lblMinute1
        '
        Me.lblMinute1.AutoSize = True
        Me.lblMinute1.Location = New System.Drawing.Point(370, 18)
        Me.lblMinute1.Name = "lblMinute1"
        Me.lblMinute1.Size = New System.Drawing.Size(38, 12)
        Me.lblMinute1.TabIndex = 12
        Me.lblMinute1.Text = "Minute"
        '
        'lblHour1
        '
        Me.lblHour1.AutoSize = True
        Me.lblHour1.Location = New System.Drawing.Point(295, 18)
        Me.lblHour1.Name = "lblHour1"
        Me.lblHour1.Size = New System.Drawing.Size(29, 12)
        Me.lblHour1.TabIndex = 11
        Me.lblHour1.Text = "Hour"
        '
        'lblDate1
        '
        Me.lblDate1.AutoSize = True
        Me.lblDate1.Location = New System.Drawing.Point(21, 18)
        Me.lblDate1.Name = "lblDate1"
        Me.lblDate1.Size = New System.Drawing.Size(26, 12)
        Me.lblDate1.TabIndex = 10
        Me.lblDate1.Text = "Date"
        '
        'nudStartMinute
        '
        Me.nudStartMinute.Location = New System.Drawing.Point(372, 36)
        Me.nudStartMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudStartMinute.Name = "nudStartMinute"
        Me.nudStartMinute.Size = New System.Drawing.Size(39, 22)
        Me.nudStartMinute.TabIndex = 4
        Me.nudStartMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudStartHour
        '
        Me.nudStartHour.Location = New System.Drawing.Point(297, 36)
        Me.nudStartHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudStartHour.Name = "nudStartHour"
        Me.nudStartHour.Size = New System.Drawing.Size(39, 22)
        Me.nudStartHour.TabIndex = 3
        Me.nudStartHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpStart
        '
        Me.dtpStart.Location = New System.Drawing.Point(17, 36)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(260, 22)
        Me.dtpStart.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(276, 213)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 25)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(377, 213)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 25)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmAddDateSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 244)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddDateSchedule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add new schedule"
        Me.GroupBox9.ResumeLayout(False)
        Me.grpStop.ResumeLayout(False)
        Me.grpStop.PerformLayout()
        CType(Me.nudStopMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStopHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStart.ResumeLayout(False)
        Me.grpStart.PerformLayout()
        CType(Me.nudStartMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents grpStart As System.Windows.Forms.GroupBox
    Friend WithEvents nudStartMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudStartHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpStop As System.Windows.Forms.GroupBox
    Friend WithEvents lblMinute2 As System.Windows.Forms.Label
    Friend WithEvents lblHour2 As System.Windows.Forms.Label
    Friend WithEvents lblDate2 As System.Windows.Forms.Label
    Friend WithEvents nudStopMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudStopHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtpStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMinute1 As System.Windows.Forms.Label
    Friend WithEvents lblHour1 As System.Windows.Forms.Label
    Friend WithEvents lblDate1 As System.Windows.Forms.Label
End Class
