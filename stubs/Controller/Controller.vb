' A plain stand-in for the micro stabilized laser controller, a device this machine lacks. It
' starts socat to offer a pseudo-terminal under a serial port name (first argument, default
' /dev/ttyUSB0) and speaks the controller's protocol on it: a sample line at a steady rate with the
' low-speed channel, and the commands the program sends, each applied and printed as it arrives.
' The second argument is the REF count it reports (above 10 is a Zeeman laser; default 0).
Imports System.IO
Imports System.Threading

Module Controller

    ''' <summary>
    ''' Registers LCB(0) to LCB(31) at the program's own field defaults.
    ''' </summary>
    ReadOnly Defaults As Integer() = {0, 0, 0, 1023, 1023, 140, 0, 16, 1, 10, 10, 0, 1200, 1800, 300, 200, 150, 3000, 3600, 1200, 0, 255, 255, 127, 0, 127, 0, 0, 0, 0, 511, 0}
    Const Rate As Integer = 50
    ReadOnly Cycle As Integer() = {8, 10, 11, 15, 20, 101, 102, 103, 104, 110, 111, 112, 113, 121, 122}
    ReadOnly Gate As New Object
    Dim LCB As Integer() = CType(Defaults.Clone(), Integer())
    Dim UserSet As Integer() = CType(Defaults.Clone(), Integer())
    Dim State, Serial, LockedAt, CommandCount, LineCount, P, S, Heater As Integer
    Dim LastCommand As Integer() = {0, 0, 0, 0}
    Dim Pending As New Queue(Of Integer())

    Sub Main(args As String())
        Dim port = If(args.Length > 0, args(0), "/dev/ttyUSB0")
        Dim refCount = If(args.Length > 1, CInt(args(1)), 0)
        Dim phase As Double
        QueueRegisters()
        ' The port closes with the program that used it, and socat with it; a new one takes its place.
        Do
            Dim socat = Process.Start(New ProcessStartInfo("socat", "pty,link=" & port & ",rawer STDIO") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
            Dim reader As New Thread(Sub() Listen(socat.StandardOutput)) With {.IsBackground = True}
            reader.Start()
            Console.WriteLine("Controller on " & port)
            While Not socat.HasExited
                Dim line As String
                SyncLock Gate
                    Serial += 1
                    ' The cavity sweeps the two modes past each other once a mode period; locked,
                    ' it holds them level.
                    phase = If(State = 5, 0.01 * Math.Sin(Serial / 7), phase + 2 * Math.PI * 10 / (Rate * Math.Max(LCB(5), 1)))
                    P = CInt(512 + 400 * Math.Sin(phase))
                    S = CInt(512 - 400 * Math.Sin(phase))
                    Heater = LCB(If(State = 7, 28, 20 + State))
                    Dim code = Cycle(Serial Mod Cycle.Length), data = 0
                    If Pending.Count > 0 Then
                        Dim register = Pending.Dequeue()
                        code = register(0)
                        data = register(1)
                    Else
                        If code = 15 AndAlso State <> 5 Then code = 11
                        data = LowSpeed(code, refCount)
                    End If
                    line = String.Join(" ", P, S, Heater, Serial, code, data)
                End SyncLock
                Try
                    socat.StandardInput.Write(line & vbLf)
                    socat.StandardInput.Flush()
                Catch ex As IOException
                End Try
                Thread.Sleep(1000 \ Rate)
            End While
        Loop
    End Sub

    Function LowSpeed(code As Integer, refCount As Integer) As Integer
        Select Case code
            Case 8 : Return Rate * 100
            Case 10 : Return 123
            Case 11 : Return State
            Case 15 : Return LockedAt
            Case 20 : Return refCount
            Case 101 To 104 : Return LastCommand(code - 101)
            Case 110 : Return P
            Case 111 : Return S
            Case 112 : Return Heater
            Case 113 : Return State
            Case 121 : Return CommandCount
            Case Else : Return LineCount
        End Select
    End Function

    Sub QueueRegisters()
        For i As Integer = 0 To 31
            Pending.Enqueue({130 + i, LCB(i)})
        Next
    End Sub

    Sub Listen(input As StreamReader)
        Dim line = input.ReadLine()
        While line IsNot Nothing
            Console.WriteLine(line)
            SyncLock Gate
                LineCount += 1
                Dim fields = line.Trim().Split(":"c)
                Dim values(3) As Integer
                If fields.Length = 5 AndAlso fields(4) = "*" AndAlso Enumerable.Range(0, 4).All(Function(i) Integer.TryParse(fields(i), values(i))) Then Apply(values)
            End SyncLock
            line = input.ReadLine()
        End While
    End Sub

    ''' <summary>
    ''' Applies one command, code:p1:p2:p3, as Command.vb sends it.
    ''' </summary>
    Sub Apply(values As Integer())
        CommandCount += 1
        LastCommand = values
        Dim code = values(0), p1 = values(1), p2 = values(2)
        Select Case code
            Case 20 To 27
                If code = 25 AndAlso State <> 5 Then LockedAt = Serial * 10 \ Rate
                State = code - 20
            Case 10 To 17
                Dim s = code - 10
                LCB(12 + s) = p1
                Select Case s
                    Case 1 : LCB(5) = p2
                    Case 2, 4, 6 : LCB(20 + s) = p2
                    Case 3 : LCB(7) = p2
                    Case 5 : LCB(8) = p2
                End Select
            Case 31 : LCB(1) = p1
            Case 32 : LCB(3) = p1
            Case 33 : LCB(2) = p1
            Case 34 : LCB(4) = p1
            Case 36 To 38 : LCB(code - 27) = p1
            Case 40
                LCB(29) = p1
                LCB(30) = p2
            Case 41 : LCB(6) = p1
            Case 10101
                LCB = CType(Defaults.Clone(), Integer())
                QueueRegisters()
            Case 10202
                LCB = CType(UserSet.Clone(), Integer())
                QueueRegisters()
            Case 10303 : UserSet = CType(LCB.Clone(), Integer())
        End Select
    End Sub

End Module
