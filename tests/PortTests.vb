Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Public Class PortTests
    <Fact>
    Public Sub Open_copies_the_chosen_line_settings_and_close_closes()
        ' Each test starts its own ModuleEnd before building the form, so /dev/ttyUSB0 already
        ' exists when Form1 lists the ports; the nested Using blocks dispose the form first and
        ' the module end last.
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                ' Pick sets SelectedIndex from Items.IndexOf, so an item missing from a box gives
                ' -1 and only clears the choice; the asserts on the opened SerialPort are what
                ' catch that.
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxBaud"), "19200")
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxDataBits"), "7")
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxParity"), "Even")
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxStopBits"), "2")
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxHandshaking"), "RTS/CTS")
                ' The line settings have to be chosen before this click, because the asserts below
                ' read them from the port the click opened.
                ModuleEnd.OpenPort(form)

                ' serialPort1 is a non-public property read through reflection, so these asserts
                ' see the very SerialPort object the form opened.
                Dim port As SerialPort = ModuleEnd.SerialPortOf(form)
                Dim status As ToolStripItem = ModuleEnd.Find(Of StatusStrip)(form, "StatusStrip1").Items(0)
                Dim button As Button = ModuleEnd.Find(Of Button)(form, "openPort")
                Assert.True(port.IsOpen)
                Assert.Equal(ModuleEnd.Port, port.PortName)
                Assert.Equal(19200, port.BaudRate)
                Assert.Equal(7, port.DataBits)
                Assert.Equal(Parity.Even, port.Parity)
                Assert.Equal(StopBits.Two, port.StopBits)
                Assert.Equal(Handshake.RequestToSend, port.Handshake)
                Assert.Equal("STATUS : /dev/ttyUSB0  19200  2  7  2  PORT IS OPEN", status.Text)
                Assert.Equal(Color.Green, status.ForeColor)
                Assert.Equal("Close Port", button.Text)

                ' The same button toggles: its caption now reads Close Port, so this click closes
                ' the port and only the end of the status text changes.
                button.PerformClick()
                Assert.False(port.IsOpen)
                Assert.Equal("STATUS : /dev/ttyUSB0  19200  2  7  2  PORT IS CLOSED", status.Text)
                Assert.Equal(Color.Red, status.ForeColor)
                Assert.Equal("Open Port", button.Text)

                ' Dispose closes the module's input and waits for /dev/ttyUSB0 to vanish, so the
                ' next open has no device to find.
                moduleEnd.Dispose()
                ' AnswerBox clicks the button while its timer looks for the message box, presses
                ' OK and returns the box's text, which joins the form's message and the system's
                ' error with vbLf.
                Assert.Equal("Error: openPort - failed to open /dev/ttyUSB0." & vbLf & "No such file or directory",
                             ModuleEnd.AnswerBox(AddressOf button.PerformClick, "OK"))
                ' After the failed open the port stays closed and the caption keeps its Open Port
                ' text.
                Assert.False(port.IsOpen)
                Assert.Equal("Open Port", button.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Each_key_is_sent_at_once_and_a_closed_port_says_so()
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                ' Type raises the non-public OnKeyPress of richTextBox1 once per character, as a
                ' key press would; with no port opened yet, the form is expected to show the
                ' sendByte error.
                Assert.Equal("Error: sendByte - failed to send." & vbLf & "Is the port open?",
                             ModuleEnd.AnswerBox(Sub() ModuleEnd.Type(form, "h"), "OK"))

                ModuleEnd.OpenPort(form)
                ModuleEnd.Type(form, "h")
                ' Received grows only as the reader thread copies the module's output, so Pump
                ' polls it; Pump returns False after five seconds, which makes the assert fail
                ' rather than hang.
                Assert.True(ModuleEnd.Pump(Function() moduleEnd.Received = "h"))
                ModuleEnd.Type(form, "i")
                ' Seeing "h" alone and then "hi" shows each key goes out as it is typed, not held
                ' for a line.
                Assert.True(ModuleEnd.Pump(Function() moduleEnd.Received = "hi"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The lines are separated by spaces here; each goes out ended by CR, after "+++" and the pause.
    ''' </summary>
    <Theory>
    <InlineData("9600", "atbd3 atniNODE1 atmy1234 atgt3E8 atwr", "")>
    <InlineData("62500", "atbdF424 atniNODE1 atmy1234 atgt3 atwr", "62500 SET")>
    <InlineData("1200", "", "")>
    Public Sub Config_writes_the_module_settings(ByVal baud As String, ByVal lines As String, ByVal shown As String)
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                ModuleEnd.Pick(ModuleEnd.Find(Of ComboBox)(form, "comboBoxBaudselect"), baud)
                Dim config As Button = ModuleEnd.Find(Of Button)(form, "Button1")
                ' For 1200 the expected lines are empty and no message box is expected, so
                ' AnswerBox returns Nothing.
                Assert.Equal(If(lines = "", Nothing, "Error: Config - failed to send." & vbLf & "Is the port open?"),
                             ModuleEnd.AnswerBox(AddressOf config.PerformClick, "OK"))

                ModuleEnd.OpenPort(form)
                ' The MY and NI texts are what the expected lines carry as atmy1234 and atniNODE1.
                ModuleEnd.Find(Of TextBox)(form, "MYTextBox").Text = "1234"
                ModuleEnd.Find(Of TextBox)(form, "NITextBox").Text = "NODE1"
                Dim duringPause As String = Nothing
                ' Config runs on the UI thread, so the sample is taken from another thread one
                ' second into the click; it should hold only "+++", meaning the pause after "+++"
                ' lasts longer than that.
                Dim sampler As New Thread(Sub()
                                              Thread.Sleep(1000)
                                              duringPause = moduleEnd.Received
                                          End Sub)
                sampler.Start()
                config.PerformClick()
                sampler.Join()

                ' For 9600 this gives "+++atbd3", CR, "atniNODE1", CR, "atmy1234", CR, "atgt3E8",
                ' CR, "atwr", CR; for 1200 it stays empty.
                Dim expected As String = If(lines = "", "", "+++" & lines.Replace(" ", vbCr) & vbCr)
                ModuleEnd.Pump(Function() moduleEnd.Received.Length >= expected.Length)
                ' The short sleep after the length is reached lets any extra bytes arrive, so the
                ' Equal below also catches output beyond the expected text.
                Thread.Sleep(200)
                Assert.Equal(If(lines = "", "", "+++"), duringPause)
                Assert.Equal(expected, moduleEnd.Received)
                ' Only the 62500 case expects "62500 SET" in the receive box; the others expect it
                ' empty.
                Assert.Equal(shown, ModuleEnd.Find(Of RichTextBox)(form, "richTextBox2").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub What_the_module_sends_is_appended_to_the_receive_box()
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                Dim receive As RichTextBox = ModuleEnd.Find(Of RichTextBox)(form, "richTextBox2")
                ModuleEnd.OpenPort(form)
                ' Text set before the module sends lets the final assert show the data is appended
                ' and nothing is replaced.
                receive.Text = "earlier "
                moduleEnd.Send("OK" & vbCr)
                ModuleEnd.Pump(Function() receive.Text.Contains("OK"))
                moduleEnd.Send("hello from module")
                ModuleEnd.Pump(Function() receive.Text.EndsWith("module"))
                Assert.Equal("earlier OK" & vbCr & "hello from module", receive.Text)

                ' Where the port raises DataReceived on a thread of its own, that thread must not wait
                ' for the UI thread, which may be busy closing the port.
                moduleEnd.Send(" and more")
                ' The sleep lets " and more" reach the port before the handler is called by hand.
                Thread.Sleep(200)
                Dim dataReceived As MethodInfo = GetType(Form1).GetMethod("serialPort1_DataReceived", BindingFlags.NonPublic Or BindingFlags.Instance)
                ' The handler runs on a thread of its own with Nothing for its event args, while
                ' the UI thread sits in Join and pumps no messages; a handler that waited for the
                ' UI thread would make Join time out.
                Dim portThread As New Thread(Sub() dataReceived.Invoke(form, New Object() {ModuleEnd.SerialPortOf(form), Nothing}))
                portThread.IsBackground = True
                portThread.Start()
                Assert.True(portThread.Join(2000))
                ' Once the handler has returned, pumping lets any update it queued for the UI
                ' thread reach the box.
                ModuleEnd.Pump(Function() receive.Text.EndsWith("more"))
                Assert.Equal("earlier OK" & vbCr & "hello from module and more", receive.Text)
            End Using
        End Using
    End Sub
End Class
