Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Main form: opens a serial port, sends typed commands and reads replies, and loads a CSV command
''' table into the 2399 with ASSIGN:ANSI, checking *ESR? after each row.
''' </summary>
Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Dim AddrFlag As Boolean
    Dim PackFlag As Boolean
    Public AddrSetFlg As Boolean
    Dim addr As String
    Dim rxbufsize, txbufsize As Long
    Dim LastOutStr As String
    Public ErrFlag As Boolean
    Public QueryFlg As Boolean
    Dim Settings1 As String = "9600,N,8,1"
    Dim OutStr As String
    Dim NL As String = vbCrLf
    Public Rdg As String
    Public Cmdstr As String
    Public ErrFlg As Short
    Public IDNTestFlg As Integer = 0
    Public LpCount As Integer = 0
    Public CMDloopFlg As Integer = 0
    Public MSComm1 As New System.IO.Ports.SerialPort
    Public RstTime As Short
    Public DevSet As Short
    Public Dev As Short
    Public CmdLPFlg As Short
    Dim Rev As String = "Revised N10  12-01-2015"
    Private HFileCtr As Short
    Public LoadSize, FileSize As Integer
    Public Flash9kFlg As Boolean
    Public Flash8kFlg As Boolean
    Public path As String = "C:"

    Dim _uriFormat As String

    Private mRootPath As String = "C:\"
    Public Property RootPath() As String
        Get
            Return mRootPath
        End Get
        Set(ByVal value As String)
            mRootPath = value
        End Set
    End Property

    ''' <summary>
    ''' Busy-waits on VB Timer (seconds since midnight) on the calling thread; the elapsed time is
    ''' taken modulo a day, so a wait carries on across midnight. No window messages are handled
    ''' while it runs, so the form neither repaints nor responds.
    ''' </summary>
    Sub Tdelay(ByRef delaytime As Double)
        'DelayTime units - seconds, passed by reference

        Dim StartTime As Double

        Try
            StartTime = VB.DateAndTime.Timer
            Do Until (VB.DateAndTime.Timer - StartTime + 86400) Mod 86400 >= delaytime
            Loop

        Catch ex As Exception
            MsgBox("Tdelay Error =" & ex.Message)
        End Try
    End Sub

    Public Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        'Ends the program and closes the COM port

        Try
            ' End stops the process at once without running the form's closing code, so the port
            ' is closed first.
            If MSComm1.IsOpen Then
                MSComm1.Close()
            End If

            End 'End the program

        Catch ex As Exception
            MsgBox("Exit-closing COM Port Error =" & ex.Message)
        End Try
    End Sub

    Private Sub cmdRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRead.Click
        'This sub is used to read the 2399 responses.
        'It reads all of the data in the RS-232 receive buffer and checks for cr and/or Lf 
        'characters at the end and removes all characters after the first char found.
        'If the command was a * Query or a ? read request, then it automatically issues a read to
        'receive the response.    If the auto query is not checked (for returning more than 255
        'characters or multiple entries on one line) then the normal read can be used.

        Dim InStr1 As String = ""
        Dim Len1, loc1, Len2 As Short
        Dim LFstr As String = ""
        txtError.Visible = False ' Turn off the error text
        RstTime = 0
        Dim LpCnt As Integer

        ' With the box unchecked LFstr stays empty, and InStr with an empty search string returns
        ' 1. The loop below then stops after its first pass.
        If ckLF.Checked = True Then LFstr = vbLf

        Try

            InStr1 = "" 'initialize the character string received from meas.

            LpCnt = 0
            Do
                ' ReadExisting returns at once with whatever is buffered and does not use
                ' ReadTimeout. These loops are bounded by pass counts, not by time, so how long
                ' 30000 passes take depends on the machine.
                InStr1 = InStr1 & MSComm1.ReadExisting
                If LpCnt > 40000 Then
                    txtError.Text = "Program Timeout - no response"
                    txtError.Visible = True ' Turn on the error textbox
                    System.Console.Beep()
                    txtResults.Text = "Bad response =" & InStr1
                    CmdLPFlg = 0
                    Exit Sub
                End If
                LpCnt = LpCnt + 1
            Loop Until (InStr(InStr1, LFstr) Or LpCnt > 30000)
            LpCnt = 0
            If ckPrompt.Checked Then
                Do '10 bytes
                    InStr1 = InStr1 & MSComm1.ReadExisting
                    LpCnt = LpCnt + 1
                Loop Until (InStr(InStr1, ">") Or LpCnt > 10000)
                If LpCnt > 10000 Then ' Wait for ICS ready for next command
                    txtError.Text = "Prompt not found. Uncheck Next Msg Prompt box if communicating with a non-ICS device"
                    txtError.Visible = True ' Turn on the error textbox
                    System.Console.Beep()
                End If
            End If
            ' After the terminator or prompt, wait 20 ms for trailing bytes, then drain until
            ' BytesToRead is 0 or 1000 passes have run.
            Tdelay(0.02)
            LpCnt = 0
            Do ' read any more data remaining in buffer
                InStr1 = InStr1 & MSComm1.ReadExisting
                LpCnt = LpCnt + 1
            Loop Until MSComm1.BytesToRead = 0 Or LpCnt > 1000
        Catch ex As Exception
            txtResults.Text = "Read error, response =" & InStr1
            CmdLPFlg = 0
            Exit Sub
        End Try

        ' Len1 is taken before trimming, so the displayed count includes the CR/LF, the prompt and
        ' anything after them.
        Len1 = Len(InStr1) 'Get the number of meas. characters in string

        If Len1 = 0 Then
            txtResults.Text = "Nothing in buffer"
            Exit Sub
        End If

        'Remove the cr and/or lf characters at the end of the string
        txtResults.Text = "" 'clear the return results box
        ' Cut at the first CR if there is one, otherwise at the first LF. For example, "1" &
        ' vbCrLf & ">" becomes "1".
        If ckDispAll.Checked = False Then  'Remove the cr and/or lf characters at the end of the string
            If InStr(InStr1, vbCr) Then
                InStr1 = Microsoft.VisualBasic.Left(InStr1, InStr(InStr1, vbCr) - 1)
            ElseIf InStr(InStr1, vbLf) Then
                InStr1 = Microsoft.VisualBasic.Left(InStr1, InStr(InStr1, vbLf) - 1)
            End If
        End If

        ' Each pass replaces the first CR; "<cr>" holds no CR, so the loop ends. For example, "1"
        ' & vbCrLf & ">" becomes "1<cr><lf>>".
        If ckDispAll.Checked Then 'Replace the cr and lf characters with the strings <cr> and <lf>
            'Do all the cr's first
            Do While InStr(InStr1, vbCr)
                Len2 = Len(InStr1)
                loc1 = InStr(InStr1, vbCr)
                If loc1 = 1 Then
                    InStr1 = "<cr>" & Microsoft.VisualBasic.Right(InStr1, Len2 - loc1)
                Else
                    InStr1 = (Microsoft.VisualBasic.Left(InStr1, loc1 - 1) & "<cr>" & Microsoft.VisualBasic.Right(InStr1, Len2 - loc1))
                End If
            Loop

            Do While InStr(InStr1, vbLf)
                Len2 = Len(InStr1)
                loc1 = InStr(InStr1, vbLf)
                If loc1 = 1 Then
                    InStr1 = "<lf>" & Microsoft.VisualBasic.Right(InStr1, Len2 - loc1)
                Else
                    InStr1 = (Microsoft.VisualBasic.Left(InStr1, loc1 - 1) & "<lf>" & Microsoft.VisualBasic.Right(InStr1, Len2 - loc1))
                End If
            Loop
        Else
            If ckDispAll.Checked And PackFlag Then
                txtResults.Text = "Cannot display all characters in Packet Mode"
                txtResults.Text = txtResults.Text & NL & "Uncheck Display All Characters and repeat the command"
                System.Console.Beep()
            End If
        End If
        txtResults.Text = txtResults.Text & InStr1

        If ckByteCnt.CheckState = CheckState.Checked Then
            txtResults.Text = txtResults.Text & NL & "Count = " & Str(Len1)
        End If
    End Sub

    Public Sub cmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSend.Click
        'Send the command sting to the 2399.

        Dim InStr1 As String = ""
        Dim DispString As String
        Dim Len1 As Short
        txtError.Visible = False ' Turn off the error textbox

        If Len(combCmd.Text) = 0 And Len(LastOutStr) = 0 Then
            System.Console.Beep()
            txtError.Text = "Nothing to send"
            txtError.Visible = True ' Turn on the error textbox
            Exit Sub
        End If

        Try
            ' Stale bytes are discarded before writing so that a following read holds only the
            ' reply to this command.
            If MSComm1.BytesToRead Then
                MSComm1.DiscardInBuffer() 'clear the input buffer
            End If

            RstTime = 0
            If Len(combCmd.Text) = 0 And Len(LastOutStr) = 0 Then
                System.Console.Beep()
                txtError.Text = "Nothing to send"
                txtError.Visible = True ' Turn on the error textbox
                Exit Sub
            ElseIf Len(combCmd.Text) = 0 Then 'Rewrite last command if cmb text box is empty
                combCmd.Text = LastOutStr
            End If

            LastOutStr = combCmd.Text 'Save the last command string
            OutStr = combCmd.Text

            DispString = OutStr
            If ckLF.Checked = True Then
                OutStr = OutStr & vbLf ' add linefeed terminator
                DispString = DispString & "<lf>"
            End If

            Len1 = Len(OutStr)
            If Len1 > txbufsize Then Len1 = txbufsize - 1 ' check for out of buffer range
            MSComm1.Write(OutStr) 'send the data to the 2399

            QueryFlg = False
            ' A "?" anywhere in the string marks a query, and "Sent" is not written for queries.
            If InStr(OutStr, "?") Then 'check if command has a ? character (a query)
                QueryFlg = True 'set the query flag
            Else
                txtResults.Text = "Sent " & DispString
            End If

            'read the response if required
            If (ckAuto.Checked And InStr(OutStr, "?")) Or ckRead.Checked = True Then
                cmdRead_Click(cmdRead, New System.EventArgs())
            ElseIf ckPrompt.Checked Then
                ' Without a read the reply text is dropped. Only the ">" prompt is awaited, so the
                ' next command is not sent before the instrument is ready.
                Dim LpCnt As Integer

                Do ' Wait for ICS ready for next command
                    InStr1 = InStr1 & MSComm1.ReadExisting
                    LpCnt = LpCnt + 1
                Loop Until (InStr(InStr1, ">") Or LpCnt > 10000)
                If LpCnt > 10000 Then 'wait for ICS ready for next command
                    txtError.Text = "Prompt not found. Uncheck Next Msg Prompt box if communicating with a non-ICS device"
                    txtError.Visible = True ' Turn on the error textbox
                    System.Console.Beep()
                End If
            End If
        Catch ex As Exception
            MsgBox("Send Clear Buffer-bytes to read error =" & ex.Message)
        End Try
    End Sub

    Public Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim curPath As String
        path = "C:"

        curPath = System.IO.Directory.GetCurrentDirectory
        If InStr(curPath, "\bin") Then
            ' InStr gives the 1-based position of "\bin", so Left keeps everything up to the
            ' backslash before "bin". For example, "C:\Proj\bin\Debug" gives path "C:\Proj\".
            path = Microsoft.VisualBasic.Left(curPath, InStr(curPath, "\bin"))
        End If
        System.IO.Directory.SetCurrentDirectory(path)
        ' mRootPath keeps the original directory, while the working directory now points at path.
        mRootPath = curPath
        'Initialize display at startup

        txtRev.Text = Rev 'Display the rev info on the main form.

        combCmd.Items.Insert(0, "*esr?") 'Put query commands in the cmd combo box
        combCmd.Items.Insert(1, "*idn?")
        combCmd.Items.Insert(2, "*stb?")

        ' The designer enables Timer1; it stays off until cmdInitCP_Click has opened the port.
        Timer1.Enabled = False ' disable the timer module
        cmdInitCP.Enabled = True
        cmdBaud.Enabled = True
        cmdSend.Enabled = False
        cmdRead.Enabled = False
        cmdLoadTable.Enabled = False
        cmdSave.Enabled = False


        AddrFlag = False 'Dont set instr. addr
        PackFlag = False 'set to packed interface mode
        AddrSetFlg = False

        txbufsize = 256
        rxbufsize = 256

        optTime5.Checked = True 'set the timer delay to 500ms
        ckLF.Checked = True
        ckPrompt.Checked = True

        HelpButton = True 'Allow access to help from this form

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Try
            ' Ticks send nothing unless IDNTestFlg or CMDloopFlg is 1. IDNTestFlg wins when both
            ' are set.
            If CMDloopFlg = 0 And IDNTestFlg = 0 Then
                Exit Sub
            End If
            If IDNTestFlg = 1 Then
                combCmd.Text = "*IDN?"
                cmdSend_Click(cmdSend, New System.EventArgs())
            ElseIf CMDloopFlg = 1 Then
                If combCmd.Text = "" Then
                    System.Console.Beep()
                    txtError.Text = "Command box empty"
                    txtError.Visible = True ' Turn on the error textbox
                Else
                    cmdSend_Click(cmdSend, New System.EventArgs())
                End If
            End If

        Catch ex As Exception
            MsgBox("Timer1 Error =" & ex.Message)
        End Try
    End Sub

    Private Sub combCmd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles combCmd.KeyPress

        Try

            If e.KeyChar = vbCr Then
                cmdSend_Click(cmdSend, New System.EventArgs())
            End If

        Catch ex As Exception
            MsgBox("Device Command Window keypress Error =" & ex.Message)
        End Try
    End Sub

    Private Sub cmdBaud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBaud.Click
        ' Option Strict Off converts the text to Integer implicitly; text that is not a valid rate
        ' leaves the rate as it was and is reported.
        Try
            MSComm1.BaudRate = Baud_Combo.Text
            txtResults.Text = "Baud rate set to " & Baud_Combo.Text & " baud"
        Catch ex As Exception
            txtError.Text = "Baud rate error =" & ex.Message
            txtError.Visible = True ' Turn on the error textbox
        End Try
    End Sub

    Private Sub cmdInitCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInitCP.Click
        Try
            ' PortName cannot be changed while the port is open, so the port is closed first. The
            ' baud rate is not set here; it keeps the value from cmdBaud_Click, or the SerialPort
            ' default of 9600.
            If MSComm1.IsOpen Then
                MSComm1.Close()
            End If

            MSComm1.PortName = CB_COM.Text
            MSComm1.Parity = System.IO.Ports.Parity.None
            MSComm1.DataBits = 8
            MSComm1.StopBits = System.IO.Ports.StopBits.One
            MSComm1.Handshake = System.IO.Ports.Handshake.None
            MSComm1.ReadTimeout = 5000
            MSComm1.WriteTimeout = 500
            MSComm1.RtsEnable = True
            MSComm1.DtrEnable = True

            MSComm1.Open() 'open the com port
            txtResults.Text = "COM port opened"
            cmdSend.Enabled = True
            cmdRead.Enabled = True

            Timer1.Enabled = True

        Catch ex As Exception
            MsgBox("cmdInit Error =" & ex.Message)
        End Try
    End Sub

    Private Sub PopulateTreeView(ByVal dir As String, ByVal parentNode As TreeNode)
        Dim folder As String = String.Empty
        Try
            Dim folders As String() = IO.Directory.GetDirectories(dir)
            If folders.Length <> 0 Then
                Dim childNode As TreeNode = Nothing
                For Each folder In folders
                    childNode = New TreeNode(folder)
                    parentNode.Nodes.Add(childNode)
                    PopulateTreeView(folder, childNode)
                Next
            End If
        Catch ex As UnauthorizedAccessException
            parentNode.Nodes.Add(folder & ": Access Denied")
        End Try
    End Sub

    Public Sub ProcessTree(ByVal Dir As String)

    End Sub

    Private Sub optTime1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTime1.CheckedChanged
        Timer1.Interval = 100
        optTime3.Checked = False
        optTime5.Checked = False
        optTime1s.Checked = False
    End Sub

    Private Sub optTime3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTime3.CheckedChanged
        Timer1.Interval = 300
        optTime1.Checked = False
        optTime5.Checked = False
        optTime1s.Checked = False
    End Sub

    Private Sub optTime5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTime5.CheckedChanged
        Timer1.Interval = 500
        optTime1.Checked = False
        optTime3.Checked = False
        optTime1s.Checked = False
    End Sub

    Private Sub optTime1s_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTime1s.CheckedChanged
        Timer1.Interval = 1000
        optTime1.Checked = False
        optTime3.Checked = False
        optTime5.Checked = False
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim strPath As String

        'Finds the path of the currently running application
        strPath = Application.StartupPath()
        Process.Start(strPath & "\2399CmdLoaderHelp.chm")
    End Sub

    Private Sub frmMain_LoadTreeRoot(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim root As New TreeNode

        ' RootPath takes the working directory as it is when this handler runs. frmMain_Load also
        ' handles Load and changes that directory.
        RootPath = IO.Directory.GetCurrentDirectory
        root.Text = RootPath
        root.Tag = RootPath

        ' The "*DUMMY*" child makes the expand glyph appear; BeforeExpand replaces it with the
        ' real folder contents.
        root.Nodes.Add("*DUMMY*")

        TreeView1.Nodes.Add(root)

        root.ImageKey = CacheShellIcon(RootPath)
        root.SelectedImageKey = root.ImageKey

    End Sub

    Private Sub TreeView1_BeforeCollapse(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse

        'we need to not display the expansion icon on collapsed directories
        'the way we do this is by adding a "*DUMMY*" node if we collapse a node
        'this "*DUMMY*" node is removed when we expand the node
        e.Node.Nodes.Clear()
        ' Putting back a dummy makes the next expand read the folder again, so changes on disk
        ' show up.
        e.Node.Nodes.Add("*DUMMY*")

    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand

        'get the currently selected node and clear out any dummy nodes 
        path = "C:"
        txtResults.Text = path
        e.Node.Nodes.Clear()

        'Use DirectoryInfo object to enumerate the folders and files
        Dim DirObj As New IO.DirectoryInfo(e.Node.Tag.ToString)

        For Each dir As IO.DirectoryInfo In DirObj.GetDirectories

            Dim currNode As New TreeNode

            'we set the node tag to the full path
            currNode.Tag = dir.FullName
            'we show just the directory name
            currNode.Text = dir.Name

            'add a dummy node so we show the expansion icon
            currNode.Nodes.Add("*DUMMY*")

            'add the node to the currently selected parent
            e.Node.Nodes.Add(currNode)

            currNode.ImageKey = CacheShellIcon(dir.FullName)
            currNode.SelectedImageKey = currNode.ImageKey

        Next

        For Each file As IO.FileInfo In DirObj.GetFiles

            Dim currNode As New TreeNode

            currNode.Tag = file.FullName
            currNode.Text = file.Name

            currNode.ImageKey = CacheShellIcon(file.FullName)
            currNode.SelectedImageKey = currNode.ImageKey & "-open"

            e.Node.Nodes.Add(currNode)

        Next

    End Sub

    Function CacheShellIcon(ByVal argPath As String) As String

        'determine what sort of image we have for this file
        Dim imageKey As String = Nothing

        ' The key is "folder" for directories, the extension (such as ".csv") for files, and
        ' Nothing when the path is neither.
        If IO.Directory.Exists(argPath) Then
            imageKey = "folder"
        ElseIf IO.File.Exists(argPath) Then
            imageKey = IO.Path.GetExtension(argPath)
        End If

        If Not ImageList2.Images.ContainsKey(imageKey) Then
            Dim shellIcon As Image = GetShellIconAsImage(argPath)
            ImageList2.Images.Add(imageKey, shellIcon)
            ImageList2.Images.Add(imageKey & "-open", shellIcon)
        End If

        Return imageKey

    End Function

    Function GetShellIconAsImage(ByVal argPath As String) As Image

        ' A file gets the icon that the system associates with it; a folder, or a path that is
        ' neither, gets the application icon.
        If IO.File.Exists(argPath) Then
            Return Icon.ExtractAssociatedIcon(argPath).ToBitmap()
        End If
        Return SystemIcons.Application.ToBitmap()

    End Function



    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick

        'determine if the user clicked a file or a directory
        Dim imageKey As String
        imageKey = e.Node.ImageKey
        ' Folder nodes, including the root, carry the "folder" key. "*DUMMY*" nodes have no Tag,
        ' and Nothing compares equal to "" below, so they are ignored too.
        If imageKey = "folder" Then Exit Sub

        'ensure that the user did not click on a placeholder node, but on a real node
        If e.Node.Tag = "" Then Exit Sub

        ' Process.Start opens the file with the program associated with its extension.
        Try
            'open the file
            Process.Start(e.Node.Tag)
        Catch ex As Exception
            MessageBox.Show("Error opening file: " & ex.Message)
        End Try

    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim imageKey As String

        'determine if the user clicked a file or a directory
        imageKey = e.Node.ImageKey
        ' These are the same filters as the double-click handler, so only a real file node enables
        ' Load Table.
        If imageKey = "folder" Then Exit Sub

        'ensure that the user did not click on a placeholder node, but on a real node
        If e.Node.Tag = "" Then Exit Sub

        'unlock the Load Table Button
        cmdLoadTable.Enabled = True

    End Sub

    Private Sub cmdLoadTable_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoadTable.Click
        Dim ANSINum, ANSIName, State1, State2 As String
        Dim FldNum, Len1, STAT1, rowCount, rowPrev, LstLoc As Integer
        Dim SplitString() As String
        Dim Fld, Slist, CmdList As String
        Dim DevNYI As String
        Dim CmdNYI, CmdToNYI, CmdToESR As String
        Dim ESRstr, DevError, CmdError As String
        Dim ESRCnt As Integer
        Dim IsaBufMax As Integer = 4096
        Dim ESRflag As Boolean
        Dim Type1, Subsys, Val1, Val2, Val3, StrS As String
        Dim LineStart As String
        Dim CmdValDisp As String = ""
        'Read the 2399 Command Table file
        'Allow the user to name a file as Command Table file
        'Parse each line into instrument string (strip out commas)
        'Send strings to 2399 data port


        Dim FileName As String = ""

        ANSINum = ""
        ANSIName = ""
        State1 = ""
        State2 = ""
        Type1 = ""
        Subsys = ""
        CmdList = ""

        ' Reading *ESR? returns and clears the event status register. Errors left by earlier
        ' commands are cleared here, so each *ESR? in the loop reports only on the ASSIGN before
        ' it. The reply to this first query is not examined.
        Cmdstr = "*ESR?" 'Clear 2399 error queue and check errors
        Sout(Cmdstr)
        ESRCnt = 0
        cmdSave.Enabled = False

        FileName = TreeView1.SelectedNode.ToString
        LstLoc = InStr(FileName, ":")
        ' TreeNode.ToString returns "TreeNode: " plus the node text. The first ":" is therefore
        ' the one after "TreeNode", and starting two characters past it skips ": ". For example,
        ' "TreeNode: table.csv" gives LstLoc 9 and keeps "table.csv".
        FileName = Mid(FileName, LstLoc + 2, Len(FileName) - LstLoc)
        ' InStr uses binary comparison, so the name must contain lowercase "csv" somewhere in it.
        If InStr(FileName, "csv") = 0 Then
            MsgBox("File must be a .csv file.  Correct file type and retry", vbOKOnly, "Invalid file type")
            Exit Sub
        End If
        ' The node's Tag holds the file's full path, so a table in a subfolder is found too.
        Using TblReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(TreeView1.SelectedNode.Tag.ToString)
            With TblReader
                .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                .SetDelimiters(",")


                rowCount = 1
                While Not .EndOfData
                    Try
                        ' Header lines are read and dropped until a line begins with "1,", the
                        ' first command row. PeekChars leaves that row unread for the loop below.
                        LineStart = .PeekChars(2)
                        If String.Compare(LineStart, "1,") = 0 Then Exit While 'found first command
                        SplitString = .ReadFields()
                        rowCount += 1
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                    End Try
                End While
                ' EndOfData here means no line began with "1,". Leaving through Exit Sub still
                ' disposes the parser.
                If .EndOfData = True Then
                    MsgBox("Unable to locate first Comand in selected file. Check file contents and retry.", vbOKOnly, "File read error")
                    Exit Sub
                End If

                txtResults.Text = "Loading following commands into the 2399"
                ' rowCount counts command rows, starting at 1 for the "1," row, not file lines.
                rowCount = 1
                While Not .EndOfData
                    Cmdstr = ""
                    Try
                        SplitString = .ReadFields()
                        ' A short row is padded with empty fields, so no value is left over from
                        ' the row before.
                        ReDim Preserve SplitString(7)

                        ' Columns used are 0 number, 1 name, 2 and 3 states, 5 type, 6 subsystem
                        ' and 7 command list; column 4 is not read.
                        For Each Fld In SplitString
                            If FldNum = 0 Then
                                ANSINum = Fld
                            End If
                            If FldNum = 1 Then
                                ANSIName = Fld
                            End If
                            If FldNum = 2 Then
                                State1 = Fld
                            End If
                            If FldNum = 3 Then
                                State2 = Fld
                            End If
                            If FldNum = 5 Then
                                Type1 = Fld
                            End If
                            If FldNum = 6 Then
                                Subsys = Fld
                            End If
                            If FldNum = 7 Then
                                CmdList = Fld
                            End If
                            FldNum += 1
                        Next
                        FldNum = 0
                        ' Empty state columns are sent as "0". For example, fields 12,A,,1,x,T,S
                        ' build "ASSIGN:ANSI 12,A,0,1,T,S".
                        If State1 = "" Then
                            State1 = "0"
                        End If
                        If State2 = "" Then
                            State2 = "0"
                        End If
                        CmdValDisp = ANSINum & "," & ANSIName & "," & State1 & "," & State2 & "," & Type1 & "," & Subsys

                        Cmdstr = "ASSIGN:ANSI " & ANSINum & "," & ANSIName & "," & State1 & "," & State2 & "," & Type1 & "," & Subsys
                        Sout(Cmdstr)
                        If ErrFlg <> 0 Then
                            System.Console.Beep()
                            ' The button pressed is not checked; loading stops either way.
                            MsgBox("Sout error.  Check Command Table for errors.", MsgBoxStyle.OkCancel, "Sout Error")
                            Exit Sub
                        Else
                            Cmdstr = "*ESR?" 'Check Error Queue
                            Sout(Cmdstr)

                            ' Val reads the leading number of the reply, so an empty or
                            ' non-numeric reply counts as 0, meaning no error. A failed query
                            ' leaves the previous reply in Rdg, so ErrFlg flags the row instead.
                            If ErrFlg <> 0 Then Rdg = "(no reply)"
                            If Val(Rdg) <> 0 Or ErrFlg <> 0 Then
                                txtResults.Text = txtResults.Text & NL & CmdValDisp & " Line " & Str(rowCount) & " has ESR error of " & Rdg
                                ESRCnt += 1
                            Else
                                txtResults.Text = txtResults.Text & NL & CmdValDisp
                            End If

                        End If

                        rowCount += 1
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' Loading stops at the row; it is listed, and ErrFlg keeps Save Table off.
                        txtResults.Text = txtResults.Text & NL & "Line " & Str(rowCount) & " is not valid, loading stopped"
                        ErrFlg = 1
                        Exit While
                    End Try
                End While

                ' Save Table is enabled only when every row was sent and no ESR check reported an
                ' error.
                If ErrFlg = 0 And ESRCnt = 0 Then
                    txtResults.Text = txtResults.Text & NL & "File successfully loaded"
                    cmdSave.Enabled = True
                Else
                    txtResults.Text = txtResults.Text & NL & "Check list for loading errors"
                End If
            End With
        End Using 'read file

    End Sub

    ''' <summary>
    ''' Sends one command and, for queries, leaves the trimmed reply in Rdg. ErrFlg is reset to 0 on
    ''' entry and set to 1 on a reply timeout, a missing prompt after a query, or an exception.
    ''' </summary>
    Private Sub Sout(ByVal OutStr As String)
        Dim InStr1 As String = ""
        Dim DispString, Eol As String
        Dim Len1 As Short
        Dim LpCnt As Integer
        ' The reply wait always looks for a linefeed, whether or not the linefeed box is checked.
        ' The box only controls what is appended to the outgoing string.
        Eol = vbLf
        txtError.Visible = False 'Turn off the error textbox
        ErrFlg = 0
        Try
            ' Discarding stale bytes keeps Rdg limited to the reply to this command.
            If MSComm1.BytesToRead Then
                MSComm1.DiscardInBuffer() 'clear the input buffer
            End If

            DispString = OutStr
            If ckLF.Checked = True Then
                OutStr = OutStr & vbLf ' add linefeed terminator
                DispString = DispString & "<lf>"
                Eol = vbLf
            End If

            Len1 = Len(OutStr)
            If Len1 > txbufsize Then Len1 = txbufsize - 1 ' check for out of buffer range
            MSComm1.Write(OutStr) 'send the data to the 2399

            ' Only strings containing "?" wait for a reply and set Rdg. Other commands wait at
            ' most for the ">" prompt.
            If InStr(OutStr, "?") Then 'Test for query or read command
                Try

                    InStr1 = "" 'initialize the character string received from 2399

                    LpCnt = 0
                    Do '10 bytes
                        InStr1 = InStr1 & MSComm1.ReadExisting
                        If LpCnt > 40000 Then
                            txtError.Text = "Program Timeout - no response"
                            txtError.Visible = True ' Turn on the error textbox
                            System.Console.Beep()
                            txtResults.Text = "Bad response =" & InStr1
                            CmdLPFlg = 0
                            Exit Sub
                        End If
                        LpCnt = LpCnt + 1
                    Loop Until (InStr(InStr1, Eol) Or LpCnt > 30000)
                    ' A missing linefeed after 30000 passes sets ErrFlg and leaves Rdg as it was.
                    If LpCnt > 30000 Then
                        ErrFlg = 1
                        Exit Sub
                    End If
                    LpCnt = 0
                    If ckPrompt.Checked Then
                        Do
                            InStr1 = InStr1 & MSComm1.ReadExisting
                            LpCnt = LpCnt + 1
                        Loop Until (InStr(InStr1, ">") Or LpCnt > 10000)
                        If LpCnt > 10000 Then ' Wait for ICS ready for next command
                            txtError.Text = "Prompt not found. Uncheck Next Msg Prompt box if communicating with a non-ICS device"
                            txtError.Visible = True ' Turn on the error textbox
                            ErrFlg = 1
                            Exit Sub
                        End If
                    End If

                    Tdelay(0.02)

                    LpCnt = 0
                    Do ' read any more data remaining in buffer
                        InStr1 = InStr1 & MSComm1.ReadExisting
                        LpCnt = LpCnt + 1
                    Loop Until MSComm1.BytesToRead = 0 Or LpCnt > 1000

                    ' Rdg gets the reply up to the first CR, or up to the first LF when there is
                    ' no CR.
                    Rdg = ""

                    'Remove the cr and/or lf characters at the end of the string
                    If InStr(InStr1, vbCr) Then
                        InStr1 = Microsoft.VisualBasic.Left(InStr1, InStr(InStr1, vbCr) - 1)
                    ElseIf InStr(InStr1, vbLf) Then
                        InStr1 = Microsoft.VisualBasic.Left(InStr1, InStr(InStr1, vbLf) - 1)
                    End If

                    Rdg = InStr1

                Catch ex As Exception
                    ErrFlg = 1
                    Exit Sub
                End Try
            Else
                ' In this branch a missing prompt is reported but ErrFlg stays 0.
                If ckPrompt.Checked Then
                    Do '10 bytes
                        InStr1 = InStr1 & MSComm1.ReadExisting
                        LpCnt = LpCnt + 1
                    Loop Until (InStr(InStr1, ">") Or LpCnt > 10000)
                    If LpCnt > 10000 Then ' Wait for ICS ready for next command
                        txtError.Text = "Prompt not found. Uncheck Next Msg Prompt box if communicating with a non-ICS device"
                        txtError.Visible = True ' Turn on the error textbox
                        System.Console.Beep()
                    End If
                End If
            End If

        Catch ex As Exception
            ErrFlg = 1
            Exit Sub
        End Try

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        txtResults.Text = "Saving 2399 configuration, please wait 6 seconds"
        ' Refresh paints the message now, because Tdelay below blocks the UI thread and nothing
        ' repaints until it returns.
        txtResults.Refresh()
        ' *SAV 0 holds no "?", so with the prompt box off Sout returns right after the write. The
        ' fixed 6 second delay below is then the only wait for the save. The box is checked again
        ' afterwards even if it was unchecked before.
        ckPrompt.Checked = False

        Cmdstr = "*SAV 0" 'save ansi conversion table in 2399
        Sout(Cmdstr)

        Tdelay(6)
        ckPrompt.Checked = True
        If ErrFlg <> 0 Then
            txtResults.Text = "Save operation failed"
        Else
            txtResults.Text = "Save operation complete"
        End If

    End Sub
End Class
