''' <summary>
''' Each test runs in a new scratch folder, where Mono takes c:\Arqui and c:\Arqui\emu8086.hw as
''' plain names. The README's test command points HOME at a scratch folder for the saved settings.
''' </summary>
Public Class InterruptTests
    ''' <summary>
    ''' Section name that these tests write to and read from, under mWinState.sTitleA, to plant or
    ''' check saved window settings.
    ''' </summary>
    Const Section As String = "WinStates"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts in an empty random temp folder
    ''' with no c:\Arqui files left over from another test.
    ''' </summary>
    Public Sub New()
        Dim scratch As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())
        System.IO.Directory.CreateDirectory(scratch)
        Environment.CurrentDirectory = scratch
    End Sub

    ''' <summary>
    ''' Pumps the message loop in 10 ms steps so that timer ticks and form events run, until done()
    ''' is true or 2 seconds pass; it returns quietly on timeout, so each caller asserts afterwards.
    ''' </summary>
    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim stopAt As Date = Now.AddSeconds(2)
        Do Until done() OrElse Now > stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub ProgramStartsItsFormAsTheDefaultInstance()
        Dim started As frmInterrupt = Nothing
        Dim open As Form = Nothing
        ' The Idle handler runs once the entry point's message loop is up; the Nothing check makes
        ' it act only on the first idle, taking the first open form and DefInstance before closing
        ' it, which lets Invoke return.
        Dim closeOnIdle As EventHandler =
            Sub()
                If started Is Nothing Then
                    open = Application.OpenForms(0)
                    started = frmInterrupt.DefInstance
                    open.Close()
                End If
            End Sub
        ' Cleared first, so a non-Nothing DefInstance afterwards shows that starting the program
        ' set it.
        frmInterrupt.DefInstance = Nothing
        AddHandler Application.Idle, closeOnIdle
        GetType(frmInterrupt).Assembly.EntryPoint.Invoke(Nothing, Nothing)
        RemoveHandler Application.Idle, closeOnIdle

        Assert.Same(open, started)
        Assert.Equal("Generador de Interrupción", started.Text)
        Assert.Equal({"Botón 1", "Botón 2", "Botón 3"}, {started.cmd_INT90h.Text, started.cmd_INT91h.Text, started.cmd_INT92h.Text})
    End Sub

    <Fact>
    Public Sub ButtonsMarkInterrupts90hTo92hInTheHardwareFile()
        Using form As New frmInterrupt()
            form.Show()
            form.cmd_INT90h.PerformClick()
            Assert.True(System.IO.Directory.Exists("c:\Arqui"))
            form.cmd_INT91h.PerformClick()
            form.cmd_INT92h.PerformClick()
        End Using

        ' Dim expected(&H92) gives 0x93 = 147 bytes, so the file must end exactly at byte 0x92,
        ' and every byte below 0x90 must be zero.
        Dim expected(&H92) As Byte
        expected(&H90) = 255
        expected(&H91) = 255
        expected(&H92) = 255
        Assert.Equal(expected, System.IO.File.ReadAllBytes("c:\Arqui\emu8086.hw"))
    End Sub

    <Fact>
    Public Sub TimerWritesFFhToPort6FhAndRetriesAfterAFailedWrite()
        Dim log As New System.IO.StringWriter()
        Dim listener As New TextWriterTraceListener(log)
        Trace.Listeners.Add(listener)
        ' A folder at the port file's path makes the first write fail, which the form is expected
        ' to trace as "err1"; deleting the folder lets a later tick create the file.
        System.IO.Directory.CreateDirectory("c:\Arqui\emu8086.io")
        Using form As New frmInterrupt()
            form.Show()
            PumpUntil(Function() log.ToString().Contains("err1"))
            System.IO.Directory.Delete("c:\Arqui\emu8086.io")
            PumpUntil(Function() System.IO.File.Exists("c:\Arqui\emu8086.io"))
        End Using
        Trace.Listeners.Remove(listener)

        Assert.Contains("err1", log.ToString())
        Dim port() As Byte = System.IO.File.ReadAllBytes("c:\Arqui\emu8086.io")
        ' WRITE_IO_BYTE puts one-byte records at port + 1, so port 0x6F is record 112 and the file
        ' is exactly 0x70 bytes long.
        Assert.Equal(&H70, port.Length)
        Assert.Equal(&HFF, port(&H6F))
    End Sub

    <Fact>
    Public Sub WindowOpensWhereItWasClosed()
        Using form As New frmInterrupt()
            form.Show()
            ' Closing after SetBounds saves this place, and the second form must load it back.
            form.SetBounds(150, 120, 300, 200)
            form.Close()
        End Using
        Using form As New frmInterrupt()
            form.Show()
            Assert.Equal(New Drawing.Rectangle(150, 120, 300, 200), form.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub SavedPlaceIsKeptOnScreen()
        Dim screenSize As Drawing.Size = Screen.PrimaryScreen.Bounds.Size
        Using form As New frmInterrupt()
            ' Settings are in twips, 15 per pixel: -15 is -1 px, and with a screen height of 768,
            ' (768 - 99) * 15 = 10035 is 669 px, so the expected point shows a clamp to 0 and 668.
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_LEFT", "-15")
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_TOP", CStr((screenSize.Height - 99) * 15))
            mWinState.GetWindowPos(form)
            Assert.Equal(New Drawing.Point(0, screenSize.Height - 100), form.Location)

            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_LEFT", CStr((screenSize.Width - 99) * 15))
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_TOP", "-15")
            mWinState.GetWindowPos(form)
            Assert.Equal(New Drawing.Point(screenSize.Width - 100, 0), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub SavedHeightUnder100PixelsGives100Pixels()
        Using form As New frmInterrupt()
            ' 1485 / 15 = 99 px, one pixel under the 100 px floor.
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_HEIGHT", "1485")
            mWinState.GetWindowSize(form)
            Assert.Equal(100, form.Height)
        End Using
    End Sub

    <Fact>
    Public Sub SavedTextThatIsNoNumberLeavesTheWindowWhereItWas()
        Using form As New frmInterrupt()
            form.Location = New Drawing.Point(33, 44)
            ' The TOP value is valid (100 px), yet the test expects neither coordinate to change.
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_LEFT", "izquierda")
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_TOP", "1500")
            mWinState.GetWindowPos(form)
            Assert.Equal(New Drawing.Point(33, 44), form.Location)
        End Using
    End Sub

    <Theory>
    <InlineData(FormWindowState.Minimized)>
    <InlineData(FormWindowState.Maximized)>
    Public Sub MinimizedOrMaximizedWindowSavesNothing(ByVal state As FormWindowState)
        Using form As New frmInterrupt()
            ' Sentinel value that would be overwritten if SaveWindowState wrote anything for this
            ' state.
            SaveSetting(mWinState.sTitleA, Section, "frmInterrupt_LEFT", "sin cambio")
            form.WindowState = state
            mWinState.SaveWindowState(form)
            Assert.Equal("sin cambio", GetSetting(mWinState.sTitleA, Section, "frmInterrupt_LEFT"))
        End Using
    End Sub
End Class
