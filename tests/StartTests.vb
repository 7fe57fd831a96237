''' <summary>
''' Starts the main window on a pseudo-terminal port after writing its settings into the program's
''' INI file. It checks that each serial setting was taken from that file: port name, 19200 baud, 7
''' data bits, even parity, two stop bits and RTS handshake. It also checks that closing the window
''' closes the port.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensThePortWithTheIniSettings()
        Using peer As New PtyPeer
            RunOnUiThread(Sub()
                              Dim main As frmMain = ShowMainWindow(peer.PortName)
                              Try
                                  Assert.True(main.sptComPort.IsOpen)
                                  Assert.Equal(peer.PortName, main.sptComPort.PortName)
                                  Assert.Equal(19200, main.sptComPort.BaudRate)
                                  Assert.Equal(7, main.sptComPort.DataBits)
                                  Assert.Equal(IO.Ports.Parity.Even, main.sptComPort.Parity)
                                  Assert.Equal(IO.Ports.StopBits.Two, main.sptComPort.StopBits)
                                  Assert.Equal(IO.Ports.Handshake.RequestToSend, main.sptComPort.Handshake)
                              Finally
                                  main.Close()
                              End Try
                              Assert.False(main.sptComPort.IsOpen)
                          End Sub)
        End Using
    End Sub

End Class
