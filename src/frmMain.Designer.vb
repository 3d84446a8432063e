<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents txtRev As System.Windows.Forms.TextBox
	Public WithEvents cmdSend As System.Windows.Forms.Button
	Public WithEvents combCmd As System.Windows.Forms.ComboBox
    Public WithEvents frmDevCmd As System.Windows.Forms.GroupBox
    Public WithEvents ckDispAll As System.Windows.Forms.CheckBox
    Public WithEvents ckByteCnt As System.Windows.Forms.CheckBox
    Public WithEvents ckAuto As System.Windows.Forms.CheckBox
	Public WithEvents cmdRead As System.Windows.Forms.Button
	Public WithEvents txtResults As System.Windows.Forms.TextBox
    Public WithEvents frmDevResp As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents txtError As System.Windows.Forms.TextBox
	Public WithEvents ImageICS As System.Windows.Forms.PictureBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.combCmd = New System.Windows.Forms.ComboBox()
        Me.ckDispAll = New System.Windows.Forms.CheckBox()
        Me.ckByteCnt = New System.Windows.Forms.CheckBox()
        Me.ckAuto = New System.Windows.Forms.CheckBox()
        Me.cmdRead = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtRev = New System.Windows.Forms.TextBox()
        Me.frmDevCmd = New System.Windows.Forms.GroupBox()
        Me.ckLF = New System.Windows.Forms.CheckBox()
        Me.ckRead = New System.Windows.Forms.CheckBox()
        Me.frmDevResp = New System.Windows.Forms.GroupBox()
        Me.ckPrompt = New System.Windows.Forms.CheckBox()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtError = New System.Windows.Forms.TextBox()
        Me.ImageICS = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.frmInit = New System.Windows.Forms.GroupBox()
        Me.cmdBaud = New System.Windows.Forms.Button()
        Me.Baud_Combo = New System.Windows.Forms.ComboBox()
        Me.cmdInitCP = New System.Windows.Forms.Button()
        Me.CB_COM = New System.Windows.Forms.ComboBox()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.frmTimer = New System.Windows.Forms.GroupBox()
        Me.optTime1s = New System.Windows.Forms.RadioButton()
        Me.optTime5 = New System.Windows.Forms.RadioButton()
        Me.optTime3 = New System.Windows.Forms.RadioButton()
        Me.optTime1 = New System.Windows.Forms.RadioButton()
        Me.frmLoader = New System.Windows.Forms.GroupBox()
        Me.lblLoader = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdLoadTable = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.frmDevCmd.SuspendLayout()
        Me.frmDevResp.SuspendLayout()
        CType(Me.ImageICS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmInit.SuspendLayout()
        Me.frmTimer.SuspendLayout()
        Me.frmLoader.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSend.Enabled = False
        Me.cmdSend.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSend.Location = New System.Drawing.Point(349, 19)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSend.Size = New System.Drawing.Size(65, 30)
        Me.cmdSend.TabIndex = 18
        Me.cmdSend.Text = "Send"
        Me.ToolTip1.SetToolTip(Me.cmdSend, "Sends Device Command strings")
        Me.cmdSend.UseVisualStyleBackColor = False
        '
        'combCmd
        '
        Me.combCmd.BackColor = System.Drawing.SystemColors.Window
        Me.combCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.combCmd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.combCmd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.combCmd.Location = New System.Drawing.Point(8, 19)
        Me.combCmd.Name = "combCmd"
        Me.combCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.combCmd.Size = New System.Drawing.Size(335, 22)
        Me.combCmd.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.combCmd, "Enter Device Command strings")
        '
        'ckDispAll
        '
        Me.ckDispAll.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ckDispAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDispAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckDispAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckDispAll.Location = New System.Drawing.Point(6, 60)
        Me.ckDispAll.Name = "ckDispAll"
        Me.ckDispAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckDispAll.Size = New System.Drawing.Size(180, 23)
        Me.ckDispAll.TabIndex = 15
        Me.ckDispAll.Text = "Display All Characters"
        Me.ToolTip1.SetToolTip(Me.ckDispAll, "Displays all received characters")
        Me.ckDispAll.UseVisualStyleBackColor = False
        '
        'ckByteCnt
        '
        Me.ckByteCnt.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ckByteCnt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckByteCnt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckByteCnt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckByteCnt.Location = New System.Drawing.Point(6, 38)
        Me.ckByteCnt.Name = "ckByteCnt"
        Me.ckByteCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckByteCnt.Size = New System.Drawing.Size(193, 23)
        Me.ckByteCnt.TabIndex = 14
        Me.ckByteCnt.Text = "Display Character Count"
        Me.ToolTip1.SetToolTip(Me.ckByteCnt, "Displays number of received characters")
        Me.ckByteCnt.UseVisualStyleBackColor = False
        '
        'ckAuto
        '
        Me.ckAuto.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ckAuto.Checked = True
        Me.ckAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAuto.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckAuto.Location = New System.Drawing.Point(8, 17)
        Me.ckAuto.Name = "ckAuto"
        Me.ckAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckAuto.Size = New System.Drawing.Size(102, 23)
        Me.ckAuto.TabIndex = 13
        Me.ckAuto.Text = "Auto Query"
        Me.ToolTip1.SetToolTip(Me.ckAuto, "Enables automatic read if command is a query")
        Me.ckAuto.UseVisualStyleBackColor = False
        '
        'cmdRead
        '
        Me.cmdRead.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRead.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRead.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRead.Location = New System.Drawing.Point(288, 19)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRead.Size = New System.Drawing.Size(126, 30)
        Me.cmdRead.TabIndex = 12
        Me.cmdRead.Text = "Read Response"
        Me.ToolTip1.SetToolTip(Me.cmdRead, "Read serial RX buffer")
        Me.cmdRead.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(492, 27)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(101, 30)
        Me.cmdHelp.TabIndex = 49
        Me.cmdHelp.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Displays help file")
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'txtRev
        '
        Me.txtRev.AcceptsReturn = True
        Me.txtRev.BackColor = System.Drawing.SystemColors.Menu
        Me.txtRev.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRev.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRev.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRev.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRev.Location = New System.Drawing.Point(372, 605)
        Me.txtRev.MaxLength = 0
        Me.txtRev.Name = "txtRev"
        Me.txtRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRev.Size = New System.Drawing.Size(154, 13)
        Me.txtRev.TabIndex = 22
        '
        'frmDevCmd
        '
        Me.frmDevCmd.BackColor = System.Drawing.SystemColors.ControlLight
        Me.frmDevCmd.Controls.Add(Me.ckLF)
        Me.frmDevCmd.Controls.Add(Me.ckRead)
        Me.frmDevCmd.Controls.Add(Me.cmdSend)
        Me.frmDevCmd.Controls.Add(Me.combCmd)
        Me.frmDevCmd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDevCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDevCmd.Location = New System.Drawing.Point(12, 71)
        Me.frmDevCmd.Name = "frmDevCmd"
        Me.frmDevCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDevCmd.Size = New System.Drawing.Size(426, 76)
        Me.frmDevCmd.TabIndex = 16
        Me.frmDevCmd.TabStop = False
        Me.frmDevCmd.Text = "Device Command"
        '
        'ckLF
        '
        Me.ckLF.AutoSize = True
        Me.ckLF.Location = New System.Drawing.Point(8, 52)
        Me.ckLF.Name = "ckLF"
        Me.ckLF.Size = New System.Drawing.Size(121, 18)
        Me.ckLF.TabIndex = 43
        Me.ckLF.Text = "LInefeed Terminator"
        Me.ckLF.UseVisualStyleBackColor = True
        '
        'ckRead
        '
        Me.ckRead.AutoSize = True
        Me.ckRead.Location = New System.Drawing.Point(206, 47)
        Me.ckRead.Name = "ckRead"
        Me.ckRead.Size = New System.Drawing.Size(148, 18)
        Me.ckRead.TabIndex = 42
        Me.ckRead.Text = "Read required after Send"
        Me.ckRead.UseVisualStyleBackColor = True
        '
        'frmDevResp
        '
        Me.frmDevResp.BackColor = System.Drawing.SystemColors.ControlLight
        Me.frmDevResp.Controls.Add(Me.ckPrompt)
        Me.frmDevResp.Controls.Add(Me.ckDispAll)
        Me.frmDevResp.Controls.Add(Me.ckByteCnt)
        Me.frmDevResp.Controls.Add(Me.ckAuto)
        Me.frmDevResp.Controls.Add(Me.cmdRead)
        Me.frmDevResp.Controls.Add(Me.txtResults)
        Me.frmDevResp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDevResp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDevResp.Location = New System.Drawing.Point(12, 165)
        Me.frmDevResp.Name = "frmDevResp"
        Me.frmDevResp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDevResp.Size = New System.Drawing.Size(426, 188)
        Me.frmDevResp.TabIndex = 10
        Me.frmDevResp.TabStop = False
        Me.frmDevResp.Text = "Device Response"
        '
        'ckPrompt
        '
        Me.ckPrompt.AutoSize = True
        Me.ckPrompt.Location = New System.Drawing.Point(188, 62)
        Me.ckPrompt.Name = "ckPrompt"
        Me.ckPrompt.Size = New System.Drawing.Size(238, 18)
        Me.ckPrompt.TabIndex = 16
        Me.ckPrompt.Text = "Expect ICS Ready for next command prompt"
        Me.ckPrompt.UseVisualStyleBackColor = True
        '
        'txtResults
        '
        Me.txtResults.AcceptsReturn = True
        Me.txtResults.BackColor = System.Drawing.SystemColors.Window
        Me.txtResults.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResults.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtResults.Location = New System.Drawing.Point(6, 89)
        Me.txtResults.MaxLength = 0
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResults.Size = New System.Drawing.Size(408, 80)
        Me.txtResults.TabIndex = 11
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(500, 540)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(93, 30)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtError
        '
        Me.txtError.AcceptsReturn = True
        Me.txtError.BackColor = System.Drawing.SystemColors.Window
        Me.txtError.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtError.Enabled = False
        Me.txtError.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtError.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtError.Location = New System.Drawing.Point(12, 32)
        Me.txtError.MaxLength = 0
        Me.txtError.Multiline = True
        Me.txtError.Name = "txtError"
        Me.txtError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtError.Size = New System.Drawing.Size(465, 24)
        Me.txtError.TabIndex = 8
        Me.txtError.Visible = False
        '
        'ImageICS
        '
        Me.ImageICS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageICS.Image = CType(resources.GetObject("ImageICS.Image"), System.Drawing.Image)
        Me.ImageICS.Location = New System.Drawing.Point(466, 459)
        Me.ImageICS.Name = "ImageICS"
        Me.ImageICS.Size = New System.Drawing.Size(156, 51)
        Me.ImageICS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImageICS.TabIndex = 36
        Me.ImageICS.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(103, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(448, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Model 2399 ANSI Command Table Loader Program" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmInit
        '
        Me.frmInit.BackColor = System.Drawing.SystemColors.ControlLight
        Me.frmInit.Controls.Add(Me.cmdBaud)
        Me.frmInit.Controls.Add(Me.Baud_Combo)
        Me.frmInit.Controls.Add(Me.cmdInitCP)
        Me.frmInit.Controls.Add(Me.CB_COM)
        Me.frmInit.Location = New System.Drawing.Point(466, 71)
        Me.frmInit.Name = "frmInit"
        Me.frmInit.Size = New System.Drawing.Size(156, 124)
        Me.frmInit.TabIndex = 37
        Me.frmInit.TabStop = False
        Me.frmInit.Text = " Initialize COM Port"
        '
        'cmdBaud
        '
        Me.cmdBaud.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBaud.Location = New System.Drawing.Point(89, 75)
        Me.cmdBaud.Name = "cmdBaud"
        Me.cmdBaud.Size = New System.Drawing.Size(51, 27)
        Me.cmdBaud.TabIndex = 43
        Me.cmdBaud.Text = "Select"
        Me.cmdBaud.UseVisualStyleBackColor = False
        '
        'Baud_Combo
        '
        Me.Baud_Combo.FormattingEnabled = True
        Me.Baud_Combo.Items.AddRange(New Object() {"115200", "57600", "38400", "19200", "9600", "4800", "2400", "1200"})
        Me.Baud_Combo.Location = New System.Drawing.Point(6, 75)
        Me.Baud_Combo.Name = "Baud_Combo"
        Me.Baud_Combo.Size = New System.Drawing.Size(73, 22)
        Me.Baud_Combo.TabIndex = 42
        Me.Baud_Combo.Text = "9600"
        '
        'cmdInitCP
        '
        Me.cmdInitCP.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInitCP.Location = New System.Drawing.Point(89, 29)
        Me.cmdInitCP.Name = "cmdInitCP"
        Me.cmdInitCP.Size = New System.Drawing.Size(51, 27)
        Me.cmdInitCP.TabIndex = 41
        Me.cmdInitCP.Text = "Select"
        Me.cmdInitCP.UseVisualStyleBackColor = False
        '
        'CB_COM
        '
        Me.CB_COM.FormattingEnabled = True
        Me.CB_COM.Items.AddRange(New Object() {"COM12", "COM11", "COM10", "COM9", "COM8", "COM7", "COM6", "COM5", "COM4", "COM3", "COM2", "COM1"})
        Me.CB_COM.Location = New System.Drawing.Point(6, 30)
        Me.CB_COM.Name = "CB_COM"
        Me.CB_COM.Size = New System.Drawing.Size(73, 22)
        Me.CB_COM.TabIndex = 2
        Me.CB_COM.Text = "COM3"
        '
        'frmTimer
        '
        Me.frmTimer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.frmTimer.Controls.Add(Me.optTime1s)
        Me.frmTimer.Controls.Add(Me.optTime5)
        Me.frmTimer.Controls.Add(Me.optTime3)
        Me.frmTimer.Controls.Add(Me.optTime1)
        Me.frmTimer.Location = New System.Drawing.Point(12, 582)
        Me.frmTimer.Name = "frmTimer"
        Me.frmTimer.Size = New System.Drawing.Size(297, 42)
        Me.frmTimer.TabIndex = 47
        Me.frmTimer.TabStop = False
        Me.frmTimer.Text = "Timer Interval"
        '
        'optTime1s
        '
        Me.optTime1s.AutoSize = True
        Me.optTime1s.Location = New System.Drawing.Point(222, 18)
        Me.optTime1s.Name = "optTime1s"
        Me.optTime1s.Size = New System.Drawing.Size(52, 18)
        Me.optTime1s.TabIndex = 3
        Me.optTime1s.TabStop = True
        Me.optTime1s.Text = "1 sec"
        Me.optTime1s.UseVisualStyleBackColor = True
        '
        'optTime5
        '
        Me.optTime5.AutoSize = True
        Me.optTime5.Location = New System.Drawing.Point(139, 19)
        Me.optTime5.Name = "optTime5"
        Me.optTime5.Size = New System.Drawing.Size(57, 18)
        Me.optTime5.TabIndex = 2
        Me.optTime5.TabStop = True
        Me.optTime5.Text = "500ms"
        Me.optTime5.UseVisualStyleBackColor = True
        '
        'optTime3
        '
        Me.optTime3.AutoSize = True
        Me.optTime3.Location = New System.Drawing.Point(76, 18)
        Me.optTime3.Name = "optTime3"
        Me.optTime3.Size = New System.Drawing.Size(57, 18)
        Me.optTime3.TabIndex = 1
        Me.optTime3.TabStop = True
        Me.optTime3.Text = "300ms"
        Me.optTime3.UseVisualStyleBackColor = True
        '
        'optTime1
        '
        Me.optTime1.AutoSize = True
        Me.optTime1.Location = New System.Drawing.Point(4, 18)
        Me.optTime1.Name = "optTime1"
        Me.optTime1.Size = New System.Drawing.Size(57, 18)
        Me.optTime1.TabIndex = 0
        Me.optTime1.TabStop = True
        Me.optTime1.Text = "100ms"
        Me.optTime1.UseVisualStyleBackColor = True
        '
        'frmLoader
        '
        Me.frmLoader.BackColor = System.Drawing.SystemColors.ControlLight
        Me.frmLoader.Controls.Add(Me.lblLoader)
        Me.frmLoader.Controls.Add(Me.cmdSave)
        Me.frmLoader.Controls.Add(Me.cmdLoadTable)
        Me.frmLoader.Controls.Add(Me.TreeView1)
        Me.frmLoader.Location = New System.Drawing.Point(12, 374)
        Me.frmLoader.Name = "frmLoader"
        Me.frmLoader.Size = New System.Drawing.Size(426, 202)
        Me.frmLoader.TabIndex = 48
        Me.frmLoader.TabStop = False
        Me.frmLoader.Text = "Command Table Loader Controls"
        '
        'lblLoader
        '
        Me.lblLoader.AutoSize = True
        Me.lblLoader.Location = New System.Drawing.Point(16, 16)
        Me.lblLoader.Name = "lblLoader"
        Me.lblLoader.Size = New System.Drawing.Size(402, 42)
        Me.lblLoader.TabIndex = 30
        Me.lblLoader.Text = "Use TreeView to select a csv separated Excel file with the 2399 ANSI commands." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press the L" & _
            "oad Table button to start the loading process." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press the Save Table button to save the new Command Table."
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Location = New System.Drawing.Point(315, 141)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(99, 32)
        Me.cmdSave.TabIndex = 29
        Me.cmdSave.Text = "Save Table"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdLoadTable
        '
        Me.cmdLoadTable.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLoadTable.Location = New System.Drawing.Point(315, 85)
        Me.cmdLoadTable.Name = "cmdLoadTable"
        Me.cmdLoadTable.Size = New System.Drawing.Size(99, 32)
        Me.cmdLoadTable.TabIndex = 28
        Me.cmdLoadTable.Text = "Load Table"
        Me.cmdLoadTable.UseVisualStyleBackColor = False
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.Location = New System.Drawing.Point(3, 61)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(294, 135)
        Me.TreeView1.TabIndex = 27
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(659, 637)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.frmLoader)
        Me.Controls.Add(Me.frmTimer)
        Me.Controls.Add(Me.frmInit)
        Me.Controls.Add(Me.txtRev)
        Me.Controls.Add(Me.frmDevCmd)
        Me.Controls.Add(Me.frmDevResp)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.ImageICS)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(62, 123)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "2399 Command Conversion Table Loader Program "
        Me.frmDevCmd.ResumeLayout(False)
        Me.frmDevCmd.PerformLayout()
        Me.frmDevResp.ResumeLayout(False)
        Me.frmDevResp.PerformLayout()
        CType(Me.ImageICS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmInit.ResumeLayout(False)
        Me.frmTimer.ResumeLayout(False)
        Me.frmTimer.PerformLayout()
        Me.frmLoader.ResumeLayout(False)
        Me.frmLoader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents frmInit As System.Windows.Forms.GroupBox
    Friend WithEvents CB_COM As System.Windows.Forms.ComboBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ckRead As System.Windows.Forms.CheckBox
    Friend WithEvents cmdInitCP As System.Windows.Forms.Button
    Friend WithEvents Baud_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents cmdBaud As System.Windows.Forms.Button
    Friend WithEvents ckPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents frmTimer As System.Windows.Forms.GroupBox
    Friend WithEvents optTime1s As System.Windows.Forms.RadioButton
    Friend WithEvents optTime5 As System.Windows.Forms.RadioButton
    Friend WithEvents optTime3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTime1 As System.Windows.Forms.RadioButton
    Friend WithEvents frmLoader As System.Windows.Forms.GroupBox
    Friend WithEvents lblLoader As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents ckLF As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdLoadTable As System.Windows.Forms.Button
#End Region
End Class
