Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The module end of the device stand-in, stubs/xbee-module, started for one test: its program
''' end is /dev/ttyUSB0. Also the few steps a test takes on Form1 as a user would.
''' </summary>
Public Class ModuleEnd
    Implements IDisposable

    Public Const Port As String = "/dev/ttyUSB0"
    Private ReadOnly socat As Process
    Private ReadOnly bytes As New MemoryStream()

    Public Sub New()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Dim info As New ProcessStartInfo(Path.Combine(folder, "stubs", "xbee-module"))
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        socat = Process.Start(info)
        Dim reader As New Thread(AddressOf ReadAll)
        reader.IsBackground = True
        reader.Start()
        Pump(Function() File.Exists(Port))
    End Sub

    Private Sub ReadAll()
        Dim buffer(255) As Byte
        Dim count As Integer = socat.StandardOutput.BaseStream.Read(buffer, 0, buffer.Length)
        Do While count > 0
            SyncLock bytes
                bytes.Write(buffer, 0, count)
            End SyncLock
            count = socat.StandardOutput.BaseStream.Read(buffer, 0, buffer.Length)
        Loop
    End Sub

    ''' <summary>What the program has sent to the module so far.</summary>
    Public ReadOnly Property Received As String
        Get
            SyncLock bytes
                Return Encoding.ASCII.GetString(bytes.ToArray())
            End SyncLock
        End Get
    End Property

    Public Sub Send(ByVal text As String)
        socat.StandardInput.Write(text)
        socat.StandardInput.Flush()
    End Sub

    ''' <summary>Pumps the UI thread's messages until the condition holds or five seconds pass.</summary>
    Public Shared Function Pump(ByVal condition As Func(Of Boolean)) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > 5000 Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>Form1 as the program creates it, shown.</summary>
    Public Shared Function NewForm() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Function SerialPortOf(ByVal form As Form1) As Ports.SerialPort
        Return DirectCast(GetType(Form1).GetProperty("serialPort1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Ports.SerialPort)
    End Function

    ''' <summary>Picks the stand-in's port in the list and presses Open Port.</summary>
    Public Shared Sub OpenPort(ByVal form As Form1)
        Pick(Find(Of ListBox)(form, "listBoxPorts"), Port)
        Find(Of Button)(form, "openPort").PerformClick()
    End Sub

    ''' <summary>Picks the item in a ListBox or ComboBox, as a user's click does.</summary>
    Public Shared Sub Pick(ByVal box As Object, ByVal item As String)
        box.SelectedIndex = box.Items.IndexOf(item)
    End Sub

    Public Shared Sub Type(ByVal form As Form1, ByVal text As String)
        Dim box As Control = Find(Of RichTextBox)(form, "richTextBox1")
        Dim onKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each c As Char In text
            onKeyPress.Invoke(box, New Object() {New KeyPressEventArgs(c)})
        Next
    End Sub

    ''' <summary>
    ''' Runs the action, which shows a message box, and answers the box with the button of that
    ''' caption. Returns the box's message (Mono keeps it in msgbox_text), or Nothing when no box came.
    ''' </summary>
    Public Shared Function AnswerBox(ByVal action As Action, ByVal answer As String) As String
        Dim message As String = Nothing
        Dim timer As New Windows.Forms.Timer()
        timer.Interval = 100
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If Not TypeOf box Is Form1 Then
                        timer.Stop()
                        message = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                        For Each button As Button In box.Controls.OfType(Of Button)()
                            If button.Text = answer Then button.PerformClick()
                        Next
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return message
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.StandardInput.Close()
        socat.WaitForExit(5000)
        Pump(Function() Not File.Exists(Port))
    End Sub
End Class
