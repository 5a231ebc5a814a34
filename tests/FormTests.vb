<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test opens a program's form1 as the program does: Show runs its Load, which connects to the
' stand-in driver on a fresh bus folder. Board files are then plugged, pressed and unplugged.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' The driver parses this name as vendor &amp;HAAAA and product &amp;HEF02. The tests expect
    ''' the forms to react to this board and not to OtherBoard.
    ''' </summary>
    Const Board As String = "AAAA_EF02"
    Const OtherBoard As String = "1234_5678"
    ''' <summary>
    ''' Each test instance gets its own folder, so board and .out files never carry over from one
    ''' test to another.
    ''' </summary>
    ReadOnly Bus As String = Path.Combine(Path.GetTempPath(), "hidbus-" & Guid.NewGuid().ToString("N"))
    Dim Form As Form

    Private Sub Open(ByVal pForm As Form)
        ' This must be set before Show, because Show runs Load and hidConnect reads HID_BUS there.
        Environment.SetEnvironmentVariable("HID_BUS", Bus)
        Form = pForm
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Tests that close the form themselves are skipped here. The recursive delete also removes
        ' any .out files.
        If Not Form.IsDisposed Then Form.Close()
        Directory.Delete(Bus, True)
    End Sub

    Private Sub SetBoard(ByVal pName As String, ParamArray pData() As Byte)
        ' With no bytes the file is empty, and the driver reads an empty file as data byte 0.
        File.WriteAllBytes(Path.Combine(Bus, pName), pData)
    End Sub

    Private Function Text(ByVal pControl As String) As String
        Return Form.Controls(pControl).Text
    End Function

    ' Pumps the form's messages, and so the driver's timer, until pCondition holds or 5 s pass.
    Private Function WaitFor(ByVal pCondition As Func(Of Boolean)) As Boolean
        Dim Deadline = DateTime.Now.AddSeconds(5)
        Do Until pCondition() OrElse DateTime.Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' The condition is checked once more after the loop, so a late success still counts. A
        ' timeout returns False instead of throwing, which lets callers assert either outcome.
        Return pCondition()
    End Function

    Private Sub PlugBoard()
        SetBoard(Board)
        Assert.True(WaitFor(Function() Text("TextBox1") = "Device Attached!"))
    End Sub

    Private Sub AttachAndDetach(ByVal pAttached As String, ByVal pDetached As String)
        SetBoard(OtherBoard)
        ' This waits on the driver's own handle table because the form must show nothing for this
        ' board.
        Assert.True(WaitFor(Function() hidGetHandle(&H1234, &H5678) <> 0))
        Assert.Equal("", Text("TextBox1"))
        PlugBoard()
        Assert.Equal(pAttached, Text("TextBox2"))
        ' Unplugging the other board still raises Unplugged and Changed, yet TextBox1 must stay
        ' attached.
        File.Delete(Path.Combine(Bus, OtherBoard))
        Assert.True(WaitFor(Function() hidGetHandle(&H1234, &H5678) = 0))
        Assert.Equal("Device Attached!", Text("TextBox1"))
        File.Delete(Path.Combine(Bus, Board))
        Assert.True(WaitFor(Function() Text("TextBox1") = "Device Not Attached!"))
        Assert.Equal(pDetached, Text("TextBox2"))
    End Sub

    Private Sub SendLEDModes()
        Dim Out = Path.Combine(Bus, Board & ".out")
        CType(Form.Controls("LEDsOFF"), RadioButton).Checked = True
        ' No board is plugged yet, so hidWriteEx finds none and writes no file.
        Assert.False(File.Exists(Out))
        PlugBoard()
        For Each Mode In {("LED1", 1), ("LED2", 2), ("Flasher", 3), ("LEDsOFF", 4)}
            CType(Form.Controls(Mode.Item1), RadioButton).Checked = True
            ' Each write overwrites the file with only byte 1 of the two-byte report, so it holds
            ' just the mode number.
            Assert.Equal({CByte(Mode.Item2)}, File.ReadAllBytes(Out))
        Next
    End Sub

    <Fact>
    Public Sub SendandReceiveShowsAttachAndDetach()
        Open(New Send_and_Receive_Test.form1)
        AttachAndDetach("!دستگاه متصل شد", "!دستگاه جدا شد")
    End Sub

    <Fact>
    Public Sub SendandReceiveShowsSwitches()
        Open(New Send_and_Receive_Test.form1)
        PlugBoard()
        ' Each tuple holds the data byte, the Label1 text, and the SW1 and SW2 states. A Read
        ' event fires only when the byte changes, so the sequence from the initial 0 runs 1, 2, 0.
        For Each Press In {(1, "SW1 Pressed", True, False), (2, "SW2 Pressed", False, True), (0, "SW Status...", False, False)}
            SetBoard(Board, CByte(Press.Item1))
            Assert.True(WaitFor(Function() Text("Label1") = Press.Item2))
            Assert.Equal(Press.Item3, CType(Form.Controls("SW1"), CheckBox).Checked)
            Assert.Equal(Press.Item4, CType(Form.Controls("SW2"), CheckBox).Checked)
        Next
    End Sub

    <Fact>
    Public Sub SendandReceiveSendsLEDModes()
        Open(New Send_and_Receive_Test.form1)
        SendLEDModes()
    End Sub

    <Fact>
    Public Sub SendandReceiveClosedWindowGetsNoEvents()
        Open(New Send_and_Receive_Test.form1)
        Dim TextBox1 = Form.Controls("TextBox1")
        Form.Close()
        SetBoard(Board)
        ' Passing needs WaitFor to run out its full five seconds.
        Assert.False(WaitFor(Function() TextBox1.Text <> ""))
    End Sub

    <Fact>
    Public Sub USBLEDShowsAttachAndDetach()
        Open(New USB_LED_Test.form1)
        AttachAndDetach("دستگاه متصل شد!", "دستگاه جدا شد!")
    End Sub

    <Fact>
    Public Sub USBLEDSendsLEDModes()
        Open(New USB_LED_Test.form1)
        SendLEDModes()
    End Sub

End Class
