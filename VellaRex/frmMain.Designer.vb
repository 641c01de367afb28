<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmdVisible = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenInterfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitInterfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtCOMPort = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lvList = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dtpDep = New System.Windows.Forms.DateTimePicker
        Me.dtpArr = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtGuestName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtRoomNo = New System.Windows.Forms.TextBox
        Me.cmdCreateKey = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.cmdStop = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtBeginTime = New System.Windows.Forms.TextBox
        Me.Begin = New System.Windows.Forms.Label
        Me.cmdRead = New System.Windows.Forms.Button
        Me.txtHoursA = New System.Windows.Forms.TextBox
        Me.txtHoursD = New System.Windows.Forms.TextBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.txtLengthRmsNo = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEndTime = New System.Windows.Forms.TextBox
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.cmdCheckOut = New System.Windows.Forms.Button
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdEnd
        '
        Me.cmdEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdEnd.ForeColor = System.Drawing.Color.Red
        Me.cmdEnd.Location = New System.Drawing.Point(678, 556)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(65, 26)
        Me.cmdEnd.TabIndex = 12
        Me.cmdEnd.Text = "ẩn"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Interface PMS"
        Me.NotifyIcon1.Visible = True
        '
        'cmdVisible
        '
        Me.cmdVisible.BackColor = System.Drawing.Color.White
        Me.cmdVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdVisible.ForeColor = System.Drawing.Color.Red
        Me.cmdVisible.Location = New System.Drawing.Point(9, 19)
        Me.cmdVisible.Name = "cmdVisible"
        Me.cmdVisible.Size = New System.Drawing.Size(55, 28)
        Me.cmdVisible.TabIndex = 13
        Me.cmdVisible.Text = "Stop"
        Me.cmdVisible.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.cmdVisible.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenInterfaceToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitInterfaceToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(184, 54)
        '
        'OpenInterfaceToolStripMenuItem
        '
        Me.OpenInterfaceToolStripMenuItem.Name = "OpenInterfaceToolStripMenuItem"
        Me.OpenInterfaceToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.OpenInterfaceToolStripMenuItem.Text = "Open Interface"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 6)
        '
        'ExitInterfaceToolStripMenuItem
        '
        Me.ExitInterfaceToolStripMenuItem.Name = "ExitInterfaceToolStripMenuItem"
        Me.ExitInterfaceToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ExitInterfaceToolStripMenuItem.Text = "Exit Interface"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCOMPort)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(70, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(146, 45)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'txtCOMPort
        '
        Me.txtCOMPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtCOMPort.ForeColor = System.Drawing.Color.Blue
        Me.txtCOMPort.Location = New System.Drawing.Point(94, 10)
        Me.txtCOMPort.Name = "txtCOMPort"
        Me.txtCOMPort.Size = New System.Drawing.Size(41, 26)
        Me.txtCOMPort.TabIndex = 1
        Me.txtCOMPort.Text = "1"
        Me.txtCOMPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "COM Port"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lvList
        '
        Me.lvList.GridLines = True
        Me.lvList.Location = New System.Drawing.Point(9, 80)
        Me.lvList.Name = "lvList"
        Me.lvList.Size = New System.Drawing.Size(458, 251)
        Me.lvList.TabIndex = 16
        Me.lvList.UseCompatibleStateImageBehavior = False
        Me.lvList.View = System.Windows.Forms.View.Details
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtpDep)
        Me.GroupBox2.Controls.Add(Me.dtpArr)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtGuestName)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtRoomNo)
        Me.GroupBox2.Controls.Add(Me.cmdCreateKey)
        Me.GroupBox2.Controls.Add(Me.cmdStart)
        Me.GroupBox2.Controls.Add(Me.cmdStop)
        Me.GroupBox2.Controls.Add(Me.txtBeginTime)
        Me.GroupBox2.Controls.Add(Me.Begin)
        Me.GroupBox2.Controls.Add(Me.cmdRead)
        Me.GroupBox2.Controls.Add(Me.txtHoursA)
        Me.GroupBox2.Controls.Add(Me.txtHoursD)
        Me.GroupBox2.Controls.Add(Me.txtLengthRmsNo)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtEndTime)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 333)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(743, 189)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'dtpDep
        '
        Me.dtpDep.CustomFormat = "yyyy/MM/dd"
        Me.dtpDep.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDep.Location = New System.Drawing.Point(339, 128)
        Me.dtpDep.Name = "dtpDep"
        Me.dtpDep.Size = New System.Drawing.Size(101, 22)
        Me.dtpDep.TabIndex = 46
        '
        'dtpArr
        '
        Me.dtpArr.CustomFormat = "yyyy/MM/dd"
        Me.dtpArr.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArr.Location = New System.Drawing.Point(214, 128)
        Me.dtpArr.Name = "dtpArr"
        Me.dtpArr.Size = New System.Drawing.Size(102, 22)
        Me.dtpArr.TabIndex = 45
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(332, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Depart:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(205, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 16)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Arrive:"
        '
        'txtGuestName
        '
        Me.txtGuestName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuestName.ForeColor = System.Drawing.Color.Blue
        Me.txtGuestName.Location = New System.Drawing.Point(92, 64)
        Me.txtGuestName.Name = "txtGuestName"
        Me.txtGuestName.Size = New System.Drawing.Size(185, 26)
        Me.txtGuestName.TabIndex = 41
        Me.txtGuestName.Text = "meo"
        Me.txtGuestName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 16)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Guest Name:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Room No:"
        '
        'txtRoomNo
        '
        Me.txtRoomNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoomNo.ForeColor = System.Drawing.Color.Blue
        Me.txtRoomNo.Location = New System.Drawing.Point(92, 30)
        Me.txtRoomNo.Name = "txtRoomNo"
        Me.txtRoomNo.Size = New System.Drawing.Size(185, 26)
        Me.txtRoomNo.TabIndex = 38
        Me.txtRoomNo.Text = "101"
        Me.txtRoomNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCreateKey
        '
        Me.cmdCreateKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCreateKey.ForeColor = System.Drawing.Color.Red
        Me.cmdCreateKey.Location = New System.Drawing.Point(26, 101)
        Me.cmdCreateKey.Name = "cmdCreateKey"
        Me.cmdCreateKey.Size = New System.Drawing.Size(158, 47)
        Me.cmdCreateKey.TabIndex = 36
        Me.cmdCreateKey.Text = "Create Key"
        Me.cmdCreateKey.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.BackColor = System.Drawing.Color.LimeGreen
        Me.cmdStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStart.ForeColor = System.Drawing.Color.White
        Me.cmdStart.Location = New System.Drawing.Point(484, 104)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(90, 47)
        Me.cmdStart.TabIndex = 27
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = False
        '
        'cmdStop
        '
        Me.cmdStop.BackColor = System.Drawing.Color.Tomato
        Me.cmdStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdStop.ForeColor = System.Drawing.Color.White
        Me.cmdStop.Location = New System.Drawing.Point(633, 104)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(97, 47)
        Me.cmdStop.TabIndex = 29
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'txtBeginTime
        '
        Me.txtBeginTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtBeginTime.ForeColor = System.Drawing.Color.Blue
        Me.txtBeginTime.Location = New System.Drawing.Point(92, 128)
        Me.txtBeginTime.Name = "txtBeginTime"
        Me.txtBeginTime.ReadOnly = True
        Me.txtBeginTime.Size = New System.Drawing.Size(116, 26)
        Me.txtBeginTime.TabIndex = 21
        Me.txtBeginTime.Text = "0000"
        Me.txtBeginTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Begin
        '
        Me.Begin.AutoSize = True
        Me.Begin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Begin.Location = New System.Drawing.Point(28, 131)
        Me.Begin.Name = "Begin"
        Me.Begin.Size = New System.Drawing.Size(62, 16)
        Me.Begin.TabIndex = 20
        Me.Begin.Text = "Hours In:"
        '
        'cmdRead
        '
        Me.cmdRead.BackColor = System.Drawing.Color.Transparent
        Me.cmdRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdRead.ForeColor = System.Drawing.Color.Red
        Me.cmdRead.Location = New System.Drawing.Point(300, 12)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.Size = New System.Drawing.Size(134, 46)
        Me.cmdRead.TabIndex = 2
        Me.cmdRead.Text = "Card Reader"
        Me.cmdRead.UseVisualStyleBackColor = False
        '
        'txtHoursA
        '
        Me.txtHoursA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtHoursA.ForeColor = System.Drawing.Color.Blue
        Me.txtHoursA.Location = New System.Drawing.Point(92, 97)
        Me.txtHoursA.Name = "txtHoursA"
        Me.txtHoursA.ReadOnly = True
        Me.txtHoursA.Size = New System.Drawing.Size(116, 26)
        Me.txtHoursA.TabIndex = 21
        Me.txtHoursA.Text = "1"
        Me.txtHoursA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHoursD
        '
        Me.txtHoursD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtHoursD.ForeColor = System.Drawing.Color.Blue
        Me.txtHoursD.Location = New System.Drawing.Point(92, 160)
        Me.txtHoursD.Name = "txtHoursD"
        Me.txtHoursD.ReadOnly = True
        Me.txtHoursD.Size = New System.Drawing.Size(116, 26)
        Me.txtHoursD.TabIndex = 21
        Me.txtHoursD.Text = "1"
        Me.txtHoursD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Timer2
        '
        '
        'txtLengthRmsNo
        '
        Me.txtLengthRmsNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLengthRmsNo.ForeColor = System.Drawing.Color.Red
        Me.txtLengthRmsNo.Location = New System.Drawing.Point(339, 59)
        Me.txtLengthRmsNo.Name = "txtLengthRmsNo"
        Me.txtLengthRmsNo.Size = New System.Drawing.Size(60, 26)
        Me.txtLengthRmsNo.TabIndex = 35
        Me.txtLengthRmsNo.Text = "1"
        Me.txtLengthRmsNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(480, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(239, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Version: 4.6.6.12 light  [Locking time]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 163)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Hours Out:"
        '
        'txtEndTime
        '
        Me.txtEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtEndTime.ForeColor = System.Drawing.Color.Blue
        Me.txtEndTime.Location = New System.Drawing.Point(92, 160)
        Me.txtEndTime.Name = "txtEndTime"
        Me.txtEndTime.ReadOnly = True
        Me.txtEndTime.Size = New System.Drawing.Size(116, 26)
        Me.txtEndTime.TabIndex = 21
        Me.txtEndTime.Text = "0000"
        Me.txtEndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatabase
        '
        Me.txtDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtDatabase.ForeColor = System.Drawing.Color.Blue
        Me.txtDatabase.Location = New System.Drawing.Point(300, 15)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(160, 26)
        Me.txtDatabase.TabIndex = 18
        Me.txtDatabase.Text = "HotelSystem"
        Me.txtDatabase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(225, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "DataBase:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(225, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Server:"
        '
        'txtServer
        '
        Me.txtServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtServer.ForeColor = System.Drawing.Color.Blue
        Me.txtServer.Location = New System.Drawing.Point(300, 42)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(160, 26)
        Me.txtServer.TabIndex = 19
        Me.txtServer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCheckOut
        '
        Me.cmdCheckOut.BackColor = System.Drawing.Color.Tomato
        Me.cmdCheckOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCheckOut.ForeColor = System.Drawing.Color.White
        Me.cmdCheckOut.Image = Global.VellaRex.My.Resources.Resources._104_Errors_64x64_72
        Me.cmdCheckOut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCheckOut.Location = New System.Drawing.Point(480, 279)
        Me.cmdCheckOut.Name = "cmdCheckOut"
        Me.cmdCheckOut.Size = New System.Drawing.Size(149, 52)
        Me.cmdCheckOut.TabIndex = 37
        Me.cmdCheckOut.Text = "Check Out"
        Me.cmdCheckOut.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 532)
        Me.Controls.Add(Me.cmdCheckOut)
        Me.Controls.Add(Me.lvList)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.cmdVisible)
        Me.Controls.Add(Me.cmdEnd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Interface by Devsoft - 4.6.6.12 light [Locking time] - Sản Xuất Cho Example Hotel"
        Me.TopMost = True
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmdVisible As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenInterfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitInterfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCOMPort As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lvList As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDep As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpArr As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGuestName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdCreateKey As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtBeginTime As System.Windows.Forms.TextBox
    Friend WithEvents Begin As System.Windows.Forms.Label
    Friend WithEvents cmdRead As System.Windows.Forms.Button
    Friend WithEvents txtHoursA As System.Windows.Forms.TextBox
    Friend WithEvents txtHoursD As System.Windows.Forms.TextBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents txtLengthRmsNo As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEndTime As System.Windows.Forms.TextBox
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents cmdCheckOut As System.Windows.Forms.Button

End Class
