' The working folder belongs to the whole process, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real frmMain against the Model 2399 stand-in. Each test starts its form from a fresh
''' folder holding a C: folder, where the stand-in's serial line is linked as COM3.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Private Const Table As String = "2399 command table" & vbCrLf &
        "Num,Name,State1,State2,Unused,Type,Subsys,Commands" & vbCrLf &
        "1,VOLT,0,1,x,NUM,SOUR,VOLT?" & vbCrLf &
        "2,CURR,,,x,NUM,SOUR,CURR?" & vbCrLf &
        "3,OUTP,1,0,x,BOOL,OUTP,OUTP?" & vbCrLf
    Private ReadOnly StartFolder As String = IO.Directory.GetCurrentDirectory()
    ''' <summary>
    ''' A random folder per test keeps tables and saved files from leaking between tests. Dispose
    ''' deletes it along with the serial link.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private ReadOnly Instrument As Model2399
    Private ReadOnly Form As frmMain

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "C:"))
        ' The absolute path is needed because the working folder is not yet moved. The link must
        ' exist before the form opens COM3.
        Instrument = New Model2399(IO.Path.Combine(Folder, "C:", "COM3"))
        Instrument.Start()
        ' The form is created after this, so its tree root is this folder's C: folder.
        IO.Directory.SetCurrentDirectory(Folder)
        Form = New frmMain()
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The port is closed before the form goes, so its handle is not left open on a link that
        ' is about to be deleted.
        Form.MSComm1.Close()
        Form.Dispose()
        IO.Directory.SetCurrentDirectory(StartFolder)
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Calls a handler of the form that no public call raises.</summary>
    Private Sub Raise(handler As String, sender As Object, e As EventArgs)
        ' The name must match a private instance method exactly, or GetMethod returns Nothing and
        ' Invoke throws.
        GetType(frmMain).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {sender, e})
    End Sub

    ''' <summary>Writes table.csv into the tree's folder, expands the root and returns the file's node.</summary>
    Private Function ListTable(rows As String) As TreeNode
        IO.File.WriteAllText("table.csv", rows)
        ' Expanding after the write makes the new file appear among the root's children. First
        ' throws if it is not listed.
        Form.TreeView1.Nodes(0).Expand()
        Return Form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(node) node.Text = "table.csv")
    End Function

    Private Sub ClickNode(node As TreeNode)
        Form.TreeView1.SelectedNode = node
        ' Setting SelectedNode does not raise NodeMouseClick, so the handler is called directly
        ' with a single left click.
        Raise("TreeView1_NodeMouseClick", Form.TreeView1, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
    End Sub

    Private Sub LoadTable(rows As String)
        Form.cmdInitCP.PerformClick()
        ClickNode(ListTable(rows))
        Form.cmdLoadTable.PerformClick()
    End Sub

    <Fact>
    Public Sub StartShowsRevisionQueriesAndWorkingFolderWithPortButtonsOff()
        Assert.Equal("Revised N10  12-01-2015", Form.txtRev.Text)
        Assert.Equal({"*esr?", "*idn?", "*stb?"}, Form.combCmd.Items.Cast(Of String)())
        Assert.Equal(IO.Path.Combine(Folder, "C:"), Form.TreeView1.Nodes(0).Text)
        Assert.False(Form.cmdSend.Enabled Or Form.cmdRead.Enabled Or Form.cmdLoadTable.Enabled Or Form.cmdSave.Enabled)
    End Sub

    <Fact>
    Public Sub SelectOpensThePortAndSetsTheBaudRate()
        Form.cmdInitCP.PerformClick()
        Assert.Equal("COM port opened", Form.txtResults.Text)
        Assert.True(Form.MSComm1.IsOpen And Form.cmdSend.Enabled And Form.cmdRead.Enabled)
        Form.Baud_Combo.Text = "19200"
        Form.cmdBaud.PerformClick()
        Assert.Equal(19200, Form.MSComm1.BaudRate)
        Assert.Equal("Baud rate set to 19200 baud", Form.txtResults.Text)
        Form.Baud_Combo.Text = "fast"
        Form.cmdBaud.PerformClick()
        ' Text that is not a number leaves the previous rate in place and shows the error box.
        Assert.Equal(19200, Form.MSComm1.BaudRate)
        Assert.True(Form.txtError.Visible)
    End Sub

    <Fact>
    Public Sub SendWritesCommandsAndAutoQueryReadsTheReply()
        Form.cmdInitCP.PerformClick()
        Form.cmdSend.PerformClick()
        Assert.Equal("Nothing to send", Form.txtError.Text)
        Form.combCmd.Text = "*IDN?"
        Form.cmdSend.PerformClick()
        ' Auto-query has already read the reply, and it is shown without its CR LF or the ">"
        ' prompt.
        Assert.Equal("Model 2399 stand-in,0,1.0", Form.txtResults.Text)
        Form.combCmd.Text = "ASSIGN:ANSI 7,VOLT,0,1,NUM,SOUR"
        Form.cmdSend.PerformClick()
        Assert.Equal("Sent ASSIGN:ANSI 7,VOLT,0,1,NUM,SOUR<lf>", Form.txtResults.Text)
        Assert.Equal("7,VOLT,0,1,NUM,SOUR", Instrument.Table(7))
        Form.combCmd.Text = "*esr?"
        ' Enter in the combo sends like cmdSend. Both earlier commands were valid, so ESR is 0.
        Raise("combCmd_KeyPress", Form.combCmd, New KeyPressEventArgs(ChrW(13)))
        Assert.Equal("0", Form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub ReadResponseShowsAllCharactersAndTheCount()
        Form.cmdInitCP.PerformClick()
        Form.ckAuto.Checked = False
        Form.ckPrompt.Checked = False
        Form.ckDispAll.Checked = True
        Form.ckByteCnt.Checked = True
        Form.combCmd.Text = "*IDN?"
        Form.cmdSend.PerformClick()
        Form.cmdRead.PerformClick()
        ' 25 characters of the identity string, plus CR, LF and ">", make 28. Control characters
        ' are shown by name.
        Assert.Equal("Model 2399 stand-in,0,1.0<cr><lf>>" & vbCrLf & "Count =  28", Form.txtResults.Text)
        Form.cmdRead.PerformClick()
        ' The first read took all 28 bytes, so nothing is left.
        Assert.Equal("Nothing in buffer", Form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub ExpandListsTheTableAndOnlyAFileEnablesLoadTable()
        Dim tableNode = ListTable(Table)
        ClickNode(Form.TreeView1.Nodes(0))
        Assert.False(Form.cmdLoadTable.Enabled)
        ClickNode(tableNode)
        Assert.True(Form.cmdLoadTable.Enabled)
    End Sub

    <Fact>
    Public Sub LoadTableAssignsEveryRowAndEnablesSave()
        ' The folder is made before the load, so it shows up when the root is expanded. Its row
        ' later overwrites key 1.
        IO.File.WriteAllText(IO.Path.Combine(IO.Directory.CreateDirectory("tables").FullName, "sub.csv"), "1,LOAD,1,1,x,BOOL,OUTP" & vbCrLf)
        LoadTable(Table)
        Assert.Equal({"1,VOLT,0,1,NUM,SOUR", "2,CURR,0,0,NUM,SOUR", "3,OUTP,1,0,BOOL,OUTP"}, Instrument.Table.Values)
        Assert.EndsWith(vbCrLf & "3,OUTP,1,0,BOOL,OUTP" & vbCrLf & "File successfully loaded", Form.txtResults.Text)
        Assert.True(Form.cmdSave.Enabled)
        ' A table in a subfolder of the tree.
        Dim folderNode = Form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(node) node.Text = "tables")
        folderNode.Expand()
        ClickNode(folderNode.Nodes(0))
        Form.cmdLoadTable.PerformClick()
        Assert.Equal("1,LOAD,1,1,BOOL,OUTP", Instrument.Table(1))
    End Sub

    <Fact>
    Public Sub LoadTableFlagsFailedRowsAndKeepsSaveOff()
        LoadTable("1,VOLT,0,1,x,NUM,SOUR" & vbCrLf & "2,,0,0,x,NUM,SOUR" & vbCrLf & "3,OUTP,1,0,x,BOOL,OUTP" & vbCrLf)
        Assert.Equal({1, 3}, Instrument.Table.Keys)
        Assert.Contains(vbCrLf & "2,,0,0,NUM,SOUR Line  2 has ESR error of 16" & vbCrLf, Form.txtResults.Text)
        Assert.EndsWith("Check list for loading errors", Form.txtResults.Text)
        Assert.False(Form.cmdSave.Enabled)
        ' A row that cannot be parsed stops the load.
        LoadTable("1,CURR,0,0,x,NUM,SOUR" & vbCrLf & "2,""VOLT,0,1,x,NUM,SOUR" & vbCrLf)
        ' The doubled quote leaves one unclosed quote in row 2, so the row cannot be split into
        ' fields.
        Assert.EndsWith("Line  2 is not valid, loading stopped" & vbCrLf & "Check list for loading errors", Form.txtResults.Text)
        Assert.False(Form.cmdSave.Enabled)
        ' Without the linefeed terminator no *ESR? is answered.
        Form.ckLF.Checked = False
        LoadTable("1,CURR,0,0,x,NUM,SOUR" & vbCrLf)
        Assert.Contains("1,CURR,0,0,NUM,SOUR Line  1 has ESR error of (no reply)", Form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub SaveTableSavesTheLoadedTable()
        LoadTable(Table)
        Form.cmdSave.PerformClick()
        Assert.Equal(3, Instrument.SavedTable.Count)
        ' *SAV copies the whole live table, so three rows in means three saved rows.
        Assert.Equal(Instrument.Table, Instrument.SavedTable)
        Assert.Equal("Save operation complete", Form.txtResults.Text)
        Assert.True(Form.ckPrompt.Checked)
    End Sub

    <Fact>
    Public Sub TimerIntervalOptionSetsTheInterval()
        Form.optTime1.PerformClick()
        ' optTime1 gives 100 ms and unchecks the other interval options.
        Assert.Equal(100, Form.Timer1.Interval)
        Assert.False(Form.optTime3.Checked Or Form.optTime5.Checked Or Form.optTime1s.Checked)
    End Sub

    <Fact>
    Public Sub HelpFileIsACompiledHelpFileBesideTheProgram()
        ' CodeBase is where the program was built to; the runner loads a shadow copy of it.
        Dim program = New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath
        Dim help = IO.Path.Combine(IO.Path.GetDirectoryName(program), "2399CmdLoaderHelp.chm")
        ' Compiled HTML help files begin with the ASCII signature "ITSF".
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(help), 0, 4))
    End Sub
End Class
