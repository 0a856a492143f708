' Runs a serial terminal window. The user picks a port and line settings from lists, opens the
' port, and types into one text box to send each key as it is pressed. Received text is appended
' to a second box. Each settings list writes a private field through a property whose setter also
' echoes the value back to its control, and openPort_Click copies those fields onto serialPort1
' only at the moment of opening. Received data reaches the UI through the DataReceived handler,
' which Timer1 also polls, and a BeginInvoke to mySetText. A separate button sends a fixed series
' of AT-style command lines chosen by comboBoxBaudselect.
Imports System.IO.Ports

Public Class Form1
    Dim colorReceive As Color = Color.Green
    Dim colorTransmit As Color = Color.Red
    ''' <summary>
    ''' Recreated on every DataReceived call and passed to BeginInvoke; it always points at
    ''' mySetText.
    ''' </summary>
    Dim setTextI As SetText
    ''' <summary>
    ''' Holds the text from the most recent ReadExisting; the value queued by BeginInvoke is taken
    ''' at the time of the call, so a later read does not change text already on its way to
    ''' mySetText.
    ''' </summary>
    Public str As String = ""

    ''' <summary>
    ''' Its signature matches mySetText so a received string can be handed to the UI thread with
    ''' BeginInvoke.
    ''' </summary>
    Public Delegate Sub SetText(ByVal received As String)
    Private _selectedPort As String = ""
    ''' <summary>
    ''' Starts at 0 and changes only through the selectedBaudrate setter, which
    ''' comboBoxBaud_SelectedIndexChanged calls; openPort_Click copies whatever it holds onto the
    ''' port.
    ''' </summary>
    Private _selectedBaudrate As Int32
    ''' <summary>
    ''' Until a parity is chosen this holds the enum default, Parity.None.
    ''' </summary>
    Private _selectedParity As System.IO.Ports.Parity
    Private _selectedStopBits As StopBits = StopBits.One
    Private _selectedDataBits As Int32 = 8
    Private _selectedHandshaking As System.IO.Ports.Handshake = Handshake.None


    ''' <summary>
    ''' Builds the status line from serialPort1 itself, not from the selected fields, so it shows
    ''' what the port really uses. Parity and StopBits are joined with &amp;, which turns the enums
    ''' into their numbers. For example, on COM3 at 9600 baud with no parity, 8 data bits and one
    ''' stop bit, the line reads "STATUS : COM3  9600  0  8  1" before the open or closed suffix.
    ''' </summary>
    Private Sub showSettings()
        ToolStripStatusLabel1.Text = "STATUS : " & serialPort1.PortName _
          & "  " & serialPort1.BaudRate.ToString() & "  " & _
        serialPort1.Parity & "  " & serialPort1.DataBits.ToString() _
          & "  " & serialPort1.StopBits

        If (serialPort1.IsOpen = True) Then
            ToolStripStatusLabel1.ForeColor = Color.Green
            ToolStripStatusLabel1.Text += "  PORT IS OPEN"
        Else
            ToolStripStatusLabel1.ForeColor = Color.Red
            ToolStripStatusLabel1.Text += "  PORT IS CLOSED"
        End If
    End Sub

    ''' <summary>
    ''' The button caption doubles as the open/closed state. A failed Open leaves the caption as
    ''' "Open Port", so the next click tries again. showSettings runs on both branches so the status
    ''' line reports the outcome.
    ''' </summary>
    Private Sub openPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openPort.Click
        If (openPort.Text = "Open Port") Then

            serialPort1.PortName = selectedPort
            serialPort1.BaudRate = selectedBaudrate
            serialPort1.DataBits = selectedDataBits
            serialPort1.Parity = selectedParity
            serialPort1.StopBits = selectedStopBits
            serialPort1.Handshake = selectedHandshaking

            Try
                serialPort1.Open()
            Catch exception As Exception
                MessageBox.Show("Error: openPort - failed to open " & selectedPort & "." & vbLf & exception.Message)
            End Try
            showSettings()
            If (serialPort1.IsOpen = True) Then
                openPort.Text = "Close Port"
            End If
        Else
            serialPort1.Close()
            showSettings()
            If (serialPort1.IsOpen = False) Then
                openPort.Text = "Open Port"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every key, including Enter and Backspace, is sent as it is typed; e.Handled is left false,
    ''' so the character also shows in richTextBox1 as a local echo.
    ''' </summary>
    Private Sub richTextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles richTextBox1.KeyPress
        sendChar(e.KeyChar)
    End Sub


    Private Sub sendChar(ByVal c As Char)
        ' New Char(0) declares an upper bound of 0, giving an array of exactly one element.
        Dim buf As Char() = New Char(0) {}
        buf(0) = c
        Try
            ' The port's encoding turns the char into bytes; any exception, such as writing to a
            ' closed port, ends in the same message.
            serialPort1.Write(buf, 0, 1)
        Catch
            MessageBox.Show("Error: sendByte - failed to send." & vbLf & "Is the port open?")
        End Try
    End Sub

    ''' <summary>
    ''' Where the port raises this event, it runs on a thread-pool thread; Timer1_Tick also calls it on
    ''' the UI thread, since Mono never raises it. Either way the text read is handed to mySetText through
    ''' BeginInvoke, which returns at once, so a Close on the UI thread never waits on this thread.
    ''' </summary>
    Private Sub serialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles serialPort1.DataReceived

        setTextI = New SetText(AddressOf mySetText)
        Try
            ' ReadExisting takes everything buffered so far. If the timer and the event both run
            ' for the same data, the second reader gets nothing new and appends nothing.
            str = serialPort1.ReadExisting()
        Catch exception As Exception
            MessageBox.Show("Error - port_DataReceived Exception: ", exception.ToString)
            str = ""
        End Try

        BeginInvoke(setTextI, str)


    End Sub

    ''' <summary>
    ''' The BytesToRead check means the handler runs only when data is waiting; Nothing is passed
    ''' for the event args because the handler never reads them.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If serialPort1.IsOpen AndAlso serialPort1.BytesToRead > 0 Then
            serialPort1_DataReceived(serialPort1, Nothing)
        End If
    End Sub

    Public Sub mySetText(ByVal received As String)

        ' Assigning Text replaces the whole contents with the old text plus the new chunk, which
        ' does not keep the caret at the end, so moveCaretToEnd must follow.
        richTextBox2.Text += received
        moveCaretToEnd()


    End Sub

    Private Sub richTextBoxReceive_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        moveCaretToEnd()
    End Sub

    ''' <summary>
    ''' An empty selection placed after the last character, then scrolled to, keeps the newest
    ''' received text in view.
    ''' </summary>
    Private Sub moveCaretToEnd()
        richTextBox2.SelectionStart = richTextBox2.Text.Length
        richTextBox2.SelectionLength = 0
        richTextBox2.ScrollToCaret()
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Get and Display Com Ports in list box allowing only Com and Usb ports
        Dim ports() As String = GetPorts()
        Dim port As String
        Dim j As Integer = 0
        ' Empty names are skipped and j only advances on an insert, so list positions stay
        ' contiguous for GetCOM to read back by index.
        For Each port In ports
            If Not port = "" Then
                listBoxPorts.Items.Insert(j, port)
                j = j + 1
            End If
        Next

        ' Get the first available Com Port from the list 
        GetCOM(0)  ' select the first one in the list

        ' load available baudrates from C# SerialPort.BaudRate
        comboBoxBaud.Items.AddRange(New Object() {"75", "110", "134", "150", "300", "600", "1200", "1800", "2400", "4800", "7200", "9600", "14400", "19200", "38400", "57600", "115200", "128000"})
        ' This shorter rate list is used only by Button1_Click to pick which command set to send;
        ' it does not change the port's own rate.
        comboBoxBaudselect.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "62500", "115200"})
        ' load available handshake options
        ' If you add or remove entries from the list, you have to change the code in selectedHandshaking() too
        Me.comboBoxHandshaking.Items.Add("None")
        Me.comboBoxHandshaking.Items.Add("RTS/CTS")
        Me.comboBoxHandshaking.Items.Add("Xon/Xoff")

        ' load available parity options
        ' If you add or remove entries from the list, you have to change the code in selectedParity code below
        Dim s As String
        ' GetNames returns names in value order (None, Odd, Even, Mark, Space), and
        ' comboBoxParity_SelectedIndexChanged matches them by name rather than by index.
        For Each s In System.Enum.GetNames(GetType(Parity))
            Me.comboBoxParity.Items.Add(s)
        Next

        ' load available data bat options
        ' If you add or remove entries from the list, you have to change the code in selectedDataBits code below
        comboBoxDataBits.Items.Add("7")
        comboBoxDataBits.Items.Add("8")

        ' load available stop bit options
        ' If you add or remove entries from the list, you have to chnage the code below
        comboBoxStopBits.Items.Add("1")
        comboBoxStopBits.Items.Add("2")

        ' Set default values
        comboBoxBaud.Text = "9600"
        ' With this default, Button1_Click sends the 9600 command set until another rate is
        ' chosen.
        comboBoxBaudselect.Text = "9600"
        comboBoxParity.Text = "None"
        comboBoxDataBits.Text = "8"
        comboBoxStopBits.Text = "1"
        comboBoxHandshaking.Text = "None"

    End Sub

    ''' <summary>
    ''' Whatever ParsePorts returns is passed on unchanged; the constructor drops empty entries.
    ''' </summary>
    Private Shared Function GetPorts() As String()
        ' return port array
        Return DevInfo.DeviceInfo.ParsePorts()
    End Function

    ''' <summary>
    ''' Picking a port only records its name; it reaches serialPort1 at the next open.
    ''' </summary>
    Private Sub listBoxPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxPorts.SelectedIndexChanged
        GetCOM(listBoxPorts.SelectedIndex)
    End Sub

    Private Sub GetCOM(ByVal index As Integer)
        ' The index is a position in listBoxPorts, which holds the ports found at start. An index
        ' outside it (no ports, or no selection) leaves the previous selection and label unchanged.
        Dim portList As String() = listBoxPorts.Items.Cast(Of String)().ToArray()
        If index >= 0 AndAlso index < portList.Length AndAlso portList(index) <> "" Then
            _selectedPort = portList(index)
            labelPort.Text = "Selected Port = " & _selectedPort
        End If
    End Sub

    ''' <summary>
    ''' The setter also refreshes labelPort with the same text GetCOM writes.
    ''' </summary>
    Public Property selectedPort() As String
        Get
            Return _selectedPort
        End Get
        Set(ByVal value As String)
            _selectedPort = value
            labelPort.Text = "Selected Port = " & _selectedPort
        End Set
    End Property


    Public Property selectedBaudrate() As Int32
        Get
            Return _selectedBaudrate
        End Get
        Set(ByVal value As Int32)
            _selectedBaudrate = value
            comboBoxBaud.Text = value.ToString()
        End Set
    End Property

    Private Sub comboBoxBaud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxBaud.SelectedIndexChanged
        ' An item string such as "9600" converts straight to the integer rate 9600.
        selectedBaudrate = Convert.ToInt32(comboBoxBaud.Items(comboBoxBaud.SelectedIndex))
    End Sub

    Public Property selectedParity() As Parity
        Get
            Return _selectedParity
        End Get
        Set(ByVal value As Parity)
            _selectedParity = value
            ' Parity.ToString gives the enum name, the same text the constructor put in the list.
            comboBoxParity.Text = value.ToString()
        End Set
    End Property

    Private Sub comboBoxParity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxParity.SelectedIndexChanged
        ' Any name not handled below falls back to Parity.None.
        Dim s As String = comboBoxParity.Items(comboBoxParity.SelectedIndex).ToString()
        Select Case s
            Case "Even"
                selectedParity = Parity.Even
            Case "Mark"
                selectedParity = Parity.Mark
            Case "None"
                selectedParity = Parity.None
            Case "Odd"
                selectedParity = Parity.Odd
            Case "Space"
                selectedParity = Parity.Space
            Case Else
                selectedParity = Parity.None
        End Select

    End Sub

    Public Property selectedStopBits() As StopBits
        Get
            Return _selectedStopBits
        End Get
        Set(ByVal value As StopBits)
            _selectedStopBits = value
            ' CInt turns StopBits.One and StopBits.Two into 1 and 2, the exact item strings; None
            ' and OnePointFive give 0 and 3, which match no item.
            comboBoxStopBits.Text = CInt(value).ToString()
        End Set
    End Property

    Private Sub comboBoxStopBits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxStopBits.SelectedIndexChanged
        ' Any text other than "None", "1" or "2" falls back to one stop bit.
        Dim s As String = comboBoxStopBits.Items(comboBoxStopBits.SelectedIndex).ToString()
        Select Case s
            Case "None"
                selectedStopBits = StopBits.None
            Case "1"
                selectedStopBits = StopBits.One
            Case "2"
                selectedStopBits = StopBits.Two
            Case Else
                selectedStopBits = StopBits.One
        End Select
    End Sub


    Public Property selectedDataBits() As Int32
        Get
            Return _selectedDataBits
        End Get
        Set(ByVal value As Int32)
            _selectedDataBits = value
            comboBoxDataBits.Text = value.ToString()
        End Set
    End Property

    Private Sub comboBoxDataBits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxDataBits.SelectedIndexChanged
        ' This relies on the constructor's order: index 0 is "7", and any other index gives 8.
        If comboBoxDataBits.SelectedIndex = 0 Then
            selectedDataBits = 7
        Else
            selectedDataBits = 8
        End If
    End Sub

    Public Property selectedHandshaking() As Handshake
        Get
            Return _selectedHandshaking
        End Get
        Set(ByVal value As Handshake)
            _selectedHandshaking = value
            ' The two values with custom captions map back to them; any other value uses its enum
            ' name, so None shows "None".
            comboBoxHandshaking.Text = If(value = Handshake.RequestToSend, "RTS/CTS", If(value = Handshake.XOnXOff, "Xon/Xoff", value.ToString()))

        End Set
    End Property

    Private Sub comboBoxHandshaking_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxHandshaking.SelectedIndexChanged
        ' An index of -1 (no selection) or anything past 2 gives Handshake.None.
        If comboBoxHandshaking.SelectedIndex = 0 Then
            selectedHandshaking = Handshake.None
        ElseIf comboBoxHandshaking.SelectedIndex = 1 Then
            selectedHandshaking = Handshake.RequestToSend
        ElseIf comboBoxHandshaking.SelectedIndex = 2 Then
            selectedHandshaking = Handshake.XOnXOff
        Else
            selectedHandshaking = Handshake.None
        End If
    End Sub

    Private Sub buttonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClear.Click
        ' Clears only the two text boxes; nothing is sent and the port stays as it is.
        richTextBox1.Text = ""
        richTextBox2.Text = ""
    End Sub

    Private Sub buttonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonExit.Click
        ' Exits only on Yes; No leaves the form and port unchanged.
        If MessageBox.Show("Do you want to exit?", "Exit?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Application.Exit()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Each branch sends "+++", waits, then writes carriage-return-terminated commands: an atbd
    ''' line whose argument depends on the chosen rate, atni and atmy lines with the NITextBox and
    ''' MYTextBox contents appended as typed, and atwr last. The commands go out at serialPort1's
    ''' current settings, not at the rate picked here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Texts with no branch, such as "1200", "2400" and "4800", send nothing at all.
            If comboBoxBaudselect.Text = "9600" Then
                serialPort1.Write("+++")
                ' Flush is called so the escape sequence goes out before the pause begins; the
                ' Sleep blocks the UI thread for the full two seconds.
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbd3" & vbCr)

                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                ' Only this branch and the 62500 one send an atgt line, each with a different
                ' argument.
                serialPort1.Write("atgt3E8" & vbCr)

                serialPort1.Write("atwr" & vbCr)
            ElseIf comboBoxBaudselect.Text = "19200" Then
                serialPort1.Write("+++")
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbd4" & vbCr)


                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                serialPort1.Write("atwr" & vbCr)
            ElseIf comboBoxBaudselect.Text = "38400" Then
                serialPort1.Write("+++")
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbd5" & vbCr)


                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                serialPort1.Write("atwr" & vbCr)
            ElseIf comboBoxBaudselect.Text = "57600" Then
                serialPort1.Write("+++")
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbd6" & vbCr)


                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                serialPort1.Write("atwr" & vbCr)
            ElseIf comboBoxBaudselect.Text = "115200" Then
                serialPort1.Write("+++")
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbd7" & vbCr)

                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                serialPort1.Write("atwr" & vbCr)
            ElseIf comboBoxBaudselect.Text = "62500" Then
                serialPort1.Write("+++")
                serialPort1.BaseStream.Flush()
                System.Threading.Thread.Sleep(2000)
                serialPort1.Write("atbdF424" & vbCr)


                serialPort1.Write("atni" & NITextBox.Text & vbCr)
                serialPort1.Write("atmy" & MYTextBox.Text & vbCr)
                serialPort1.Write("atgt3" & vbCr)
                serialPort1.Write("atwr" & vbCr)
                ' This branch alone writes a confirmation into the receive box, replacing its
                ' contents.
                richTextBox2.Text = "62500 SET"
            End If
        Catch
            ' A failed write skips every command after it, so the commands already written may
            ' have reached the device.
            MessageBox.Show("Error: Config - failed to send." & vbLf & "Is the port open?")
        End Try


        ' you can send any other "atcommands" in the same way

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Left empty because Button1_Click reads comboBoxBaudselect.Text directly when clicked.
    ''' </summary>
    Private Sub comboBoxBaudselect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxBaudselect.SelectedIndexChanged

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

End Class
