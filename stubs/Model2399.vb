''' <summary>
''' Stand-in for a Model 2399 on a serial line. It opens a pseudo-terminal, links the slave to the
''' path it is given (C:/COM3 answers to the port name COM3) and answers on the master side: each
''' command is a line ending in LF, and every command is followed by the ready prompt ">".
''' </summary>
Public Class Model2399
    Public Table As New SortedDictionary(Of Integer, String)
    Public SavedTable As New SortedDictionary(Of Integer, String)
    Private ReadOnly LinkPath As String
    Private ReadOnly Master As Integer
    Private Esr As Integer

    Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100
    Private Declare Function posix_openpt Lib "libc" (flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (fd As Integer) As IntPtr
    Private Declare Function open Lib "libc" (path As String, flags As Integer) As Integer
    Private Declare Function tcgetattr Lib "libc" (fd As Integer, termios As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (termios As Byte())
    Private Declare Function tcsetattr Lib "libc" (fd As Integer, actions As Integer, termios As Byte()) As Integer
    Private Declare Function symlink Lib "libc" (target As String, path As String) As Integer
    Private Declare Function read Lib "libc" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr

    Public Sub New(linkPath As String)
        Me.LinkPath = linkPath
        Master = posix_openpt(O_RDWR Or O_NOCTTY)
        grantpt(Master)
        unlockpt(Master)
        Dim slaveName = Marshal.PtrToStringAnsi(ptsname(Master))
        ' The slave is held open, so the master stays readable while the program has its port
        ' closed, and it is set raw, so nothing is echoed or translated.
        Dim slave = open(slaveName, O_RDWR Or O_NOCTTY)
        Dim termios(63) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        IO.File.Delete(linkPath)
        symlink(slaveName, linkPath)
    End Sub

    ''' <summary>Serves the line on a background thread of the calling process.</summary>
    Public Sub Start()
        Dim server As New Threading.Thread(AddressOf Serve)
        server.IsBackground = True
        server.Start()
    End Sub

    Public Sub Serve()
        Dim buf(255) As Byte
        Dim line As New Text.StringBuilder
        Do
            Dim count = read(Master, buf, New IntPtr(buf.Length)).ToInt32()
            For i = 0 To count - 1
                If buf(i) = 10 Then
                    Dim reply = Text.Encoding.ASCII.GetBytes(Answer(line.ToString().TrimEnd(ChrW(13))) & ">")
                    write(Master, reply, New IntPtr(reply.Length))
                    line.Clear()
                Else
                    line.Append(ChrW(buf(i)))
                End If
            Next
        Loop
    End Sub

    ''' <summary>Carries out one command and returns its reply, which ends in CR LF for a query.</summary>
    Private Function Answer(command As String) As String
        Console.WriteLine(command)
        Dim space = command.IndexOf(" "c)
        Dim header = If(space < 0, command, command.Substring(0, space)).ToUpperInvariant()
        Dim args = If(space < 0, "", command.Substring(space + 1))
        Select Case header
            Case "*IDN?"
                Return "Model 2399 stand-in,0,1.0" & vbCrLf
            Case "*ESR?"
                Dim value = Esr
                Esr = 0
                Return value & vbCrLf
            Case "*STB?"
                Return If(Esr <> 0, 32, 0) & vbCrLf
            Case "ASSIGN:ANSI"
                Dim fields = args.Split(","c)
                Dim number As Integer
                If fields.Length = 6 AndAlso Integer.TryParse(fields(0), number) AndAlso
                        Integer.TryParse(fields(2), Nothing) AndAlso Integer.TryParse(fields(3), Nothing) AndAlso
                        fields(1) <> "" AndAlso fields(4) <> "" AndAlso fields(5) <> "" Then
                    Table(number) = args
                Else
                    Esr = Esr Or 16 ' execution error
                End If
            Case "*SAV"
                SavedTable = New SortedDictionary(Of Integer, String)(Table)
                IO.File.WriteAllLines(LinkPath & ".sav" & args, SavedTable.Values)
            Case Else
                Esr = Esr Or 32 ' command error
        End Select
        Return ""
    End Function
End Class

Module Program
    ''' <summary>Usage: M2399Stub.exe LINK, such as C:/COM3; prints each command it receives.</summary>
    Sub Main(args As String())
        Dim instrument As New Model2399(args(0))
        Console.WriteLine("Model 2399 stand-in on " & args(0))
        instrument.Serve()
    End Sub
End Module
