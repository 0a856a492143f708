Imports System.IO.Ports

Namespace DevInfo
    Public Class DeviceInfo
        ''' <summary>
        ''' The machine's serial ports, allowing only Com ports (COMn, /dev/ttyS*) and Usb ports
        ''' (/dev/ttyUSB*, /dev/ttyACM*), sorted so that they show in the same order at every start.
        ''' </summary>
        Public Shared Function ParsePorts() As String()
            Dim ports As New List(Of String)
            For Each port As String In SerialPort.GetPortNames()
                If port.StartsWith("COM") OrElse port.StartsWith("/dev/ttyS") _
                  OrElse port.StartsWith("/dev/ttyUSB") OrElse port.StartsWith("/dev/ttyACM") Then
                    ports.Add(port)
                End If
            Next
            ports.Sort(StringComparer.Ordinal)
            Return ports.ToArray()
        End Function
    End Class
End Namespace
