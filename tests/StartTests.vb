Imports System.Threading

Public Class StartTests
    <Fact>
    Public Sub Start_lists_the_ports_and_shows_the_defaults()
        ' The module end comes first so that /dev/ttyUSB0 is among the ports the form lists at
        ' start.
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                Dim ports As String() = DevInfo.DeviceInfo.ParsePorts()
                Assert.True(form.Visible)
                Assert.Contains(ModuleEnd.Port, ports)
                ' The list must match ParsePorts item for item, order included, since that
                ' function sorts ordinally.
                Assert.Equal(ports, ModuleEnd.Find(Of ListBox)(form, "listBoxPorts").Items.Cast(Of String)())
                ' The label is expected to name the first listed port, so the form picks index 0
                ' at start.
                Assert.Equal("Selected Port = " & ports(0), ModuleEnd.Find(Of Label)(form, "labelPort").Text)
                Dim defaults As New Dictionary(Of String, String) From {
                    {"comboBoxBaud", "9600"}, {"comboBoxBaudselect", "9600"}, {"comboBoxDataBits", "8"},
                    {"comboBoxParity", "None"}, {"comboBoxStopBits", "1"}, {"comboBoxHandshaking", "None"}}
                For Each box As KeyValuePair(Of String, String) In defaults
                    Dim combo As ComboBox = ModuleEnd.Find(Of ComboBox)(form, box.Key)
                    ' More than one item shows that a real choice is offered; the key is passed as
                    ' the message so a failure names the box.
                    Assert.True(combo.Items.Count > 1, box.Key)
                    Assert.Equal(box.Value, combo.SelectedItem)
                Next
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Choosing_a_port_selects_it()
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                ModuleEnd.Pick(ModuleEnd.Find(Of ListBox)(form, "listBoxPorts"), ModuleEnd.Port)
                Assert.Equal("Selected Port = " & ModuleEnd.Port, ModuleEnd.Find(Of Label)(form, "labelPort").Text)
            End Using

            ' A port unplugged after start still stands in the list and can be chosen.
            Using form As Form1 = ModuleEnd.NewForm()
                moduleEnd.Dispose()
                ModuleEnd.Pick(ModuleEnd.Find(Of ListBox)(form, "listBoxPorts"), ModuleEnd.Port)
                Assert.Equal("Selected Port = " & ModuleEnd.Port, ModuleEnd.Find(Of Label)(form, "labelPort").Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Clear_empties_both_boxes()
        Using moduleEnd As New ModuleEnd()
            Using form As Form1 = ModuleEnd.NewForm()
                ModuleEnd.Find(Of RichTextBox)(form, "richTextBox1").Text = "sent"
                ModuleEnd.Find(Of RichTextBox)(form, "richTextBox2").Text = "received"
                ModuleEnd.Find(Of Button)(form, "buttonClear").PerformClick()
                Assert.Equal("", ModuleEnd.Find(Of RichTextBox)(form, "richTextBox1").Text)
                Assert.Equal("", ModuleEnd.Find(Of RichTextBox)(form, "richTextBox2").Text)
            End Using
        End Using
    End Sub

    ''' <summary>Runs on a thread of its own, since Application.Exit ends that thread's message loop.</summary>
    <Fact>
    Public Sub Exit_asks_and_ends_only_on_yes()
        ' An exception on the worker thread would not fail the test by itself, so it is kept here
        ' and rethrown on the test thread.
        Dim failure As Exception = Nothing
        Dim worker As New Thread(
            Sub()
                Try
                    Using moduleEnd As New ModuleEnd()
                        ' The form gets no Using block because answering Yes is expected to
                        ' dispose it.
                        Dim form As Form1 = ModuleEnd.NewForm()
                        Dim exitButton As Button = ModuleEnd.Find(Of Button)(form, "buttonExit")
                        ' Answering No must leave the form open; only the Yes answer below should
                        ' dispose it.
                        Assert.Equal("Do you want to exit?", ModuleEnd.AnswerBox(AddressOf exitButton.PerformClick, "No"))
                        Assert.False(form.IsDisposed)
                        Assert.Equal("Do you want to exit?", ModuleEnd.AnswerBox(AddressOf exitButton.PerformClick, "Yes"))
                        Assert.True(form.IsDisposed)
                    End Using
                Catch e As Exception
                    failure = e
                End Try
            End Sub)
        ' The worker is set to STA before it starts, since it creates and shows the forms and
        ' message boxes.
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw failure
    End Sub
End Class
