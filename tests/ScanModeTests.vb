''' <summary>
''' Drives the main window and scan-mode dialog against a pseudo terminal whose far end the test
''' reads and answers. WithDialog opens the dialog and first waits for the tag-count query it sends
''' on load; replies then pass through the main window's timer. The cases check that: the query's
''' answer fills the counter; single mode sends one command and closes on its OK; multi mode sends
''' three (scan mode, read timer, tag count) and closes only on the third OK; an unopenable port
''' warns at startup, dialog load and Set without changing the command kind; and the mode buttons
''' toggle the timer and counter controls.
''' </summary>
Public Class ScanModeTests

    ''' <summary>Opens the main window on a pty whose other end the test holds.</summary>
    Private Sub WithMainWindow(ByVal work As Action(Of PtyPeer, frmMain))
        Using peer As New PtyPeer
            RunOnUiThread(Sub()
                              Dim main As frmMain = ShowMainWindow(peer.PortName)
                              Try
                                  work(peer, main)
                              Finally
                                  main.Close()
                              End Try
                          End Sub)
        End Using
    End Sub

    ''' <summary>Shows the dialog with the port open; it asks the reader for its tag count.</summary>
    Private Sub WithDialog(ByVal work As Action(Of PtyPeer, frmScanMode))
        WithMainWindow(Sub(peer, main)
                           Dim dialog As frmScanMode = Global._1861Wedge.My.MyProject.Forms.frmScanMode
                           dialog.Show()
                           Try
                               Assert.True(WaitFor(Function() peer.Received = "#@rf_mtagcnt?" & vbCr), peer.Received)
                               work(peer, dialog)
                           Finally
                               If Not dialog.IsDisposed Then dialog.Close()
                           End Try
                       End Sub)
    End Sub

    <Fact>
    Public Sub PortThatCannotOpenIsReportedAndTheDialogWarnsOnLoadAndSetAndSendsNothing()
        RunOnUiThread(Sub()
                          Dim captions As New List(Of String)
                          Dim tmrClose As Timer = CloseMessageBoxes(captions)
                          Dim main As frmMain = ShowMainWindow(IO.Path.Combine(IO.Path.GetTempPath(), "wedge-no-such-port"))
                          Try
                              Assert.Equal({main.Text}, captions)
                              Assert.False(main.sptComPort.IsOpen)

                              Dim dialog As frmScanMode = Global._1861Wedge.My.MyProject.Forms.frmScanMode
                              gblEnumSCmnd = enumSCmnd.SetScanModeMulti
                              dialog.Show()
                              Assert.Equal({main.Text, dialog.Text}, captions)
                              dialog.btnSet.PerformClick()
                              Assert.Equal({main.Text, dialog.Text, dialog.Text}, captions)
                              Assert.Equal(enumSCmnd.SetScanModeMulti, gblEnumSCmnd)
                              dialog.Close()
                          Finally
                              tmrClose.Dispose()
                              main.Close()
                          End Try
                      End Sub)
    End Sub

    <Fact>
    Public Sub LoadShowsTheReadersTagCount()
        WithDialog(Sub(peer, dialog)
                       peer.Reply("7")
                       Assert.True(WaitFor(Function() dialog.nudTagCnt.Value = 7))
                       Assert.Equal(7, gblTypStatus.intTagCnt)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SetSingleSendsOneCommandAndClosesOnItsOK()
        WithDialog(Sub(peer, dialog)
                       dialog.btnSet.PerformClick()
                       Dim strExpected As String = "#@rf_mtagcnt?" & vbCr & "#@rf_scan=6" & vbCr
                       Assert.True(WaitFor(Function() peer.Received = strExpected), peer.Received)
                       Assert.False(WaitFor(Function() peer.Received <> strExpected, 300), peer.Received)
                       Assert.Equal(6, gblTypStatus.intScanMode)

                       peer.Reply("OK")
                       Assert.True(WaitFor(Function() dialog.IsDisposed))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SetMultiSendsThreeCommandsAndClosesOnlyOnTheThirdOK()
        WithDialog(Sub(peer, dialog)
                       dialog.rbtScanMode01.PerformClick()
                       dialog.cmbReadTimer.SelectedItem = "400ms"
                       dialog.nudTagCnt.Value = 5
                       dialog.btnSet.PerformClick()
                       Dim strExpected As String = "#@rf_mtagcnt?" & vbCr & "#@rf_scan=9" & vbCr & "#@rf_scandly=2" & vbCr & "#@rf_mtagcnt=5" & vbCr
                       Assert.True(WaitFor(Function() peer.Received = strExpected), peer.Received)
                       Assert.Equal(9, gblTypStatus.intScanMode)
                       Assert.Equal(2, gblTypStatus.intReadTimer)
                       Assert.Equal(5, gblTypStatus.intTagCnt)

                       peer.Reply("OK")
                       peer.Reply("OK")
                       Assert.True(WaitFor(Function() gblCmdCnt = 2))
                       Assert.False(WaitFor(Function() dialog.IsDisposed, 300))
                       peer.Reply("OK")
                       Assert.True(WaitFor(Function() dialog.IsDisposed))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ModeButtonsSwitchTheTimerAndCounterAndCancelCloses()
        WithMainWindow(Sub(peer, main)
                           Dim dialog As frmScanMode = Global._1861Wedge.My.MyProject.Forms.frmScanMode
                           Dim states As New List(Of Boolean)
                           AddHandler dialog.Shown, Sub()
                                                        states.Add(gblBolDispWin)
                                                        dialog.rbtScanMode01.PerformClick()
                                                        states.Add(dialog.cmbReadTimer.Enabled And dialog.nudTagCnt.Enabled)
                                                        dialog.rbtScanMode00.PerformClick()
                                                        states.Add(dialog.cmbReadTimer.Enabled Or dialog.nudTagCnt.Enabled)
                                                        dialog.btnCancel.PerformClick()
                                                    End Sub
                           main.btnScanMode.PerformClick()

                           Assert.Equal({True, True, False}, states)
                           Assert.False(gblBolDispWin)
                           Assert.True(dialog.IsDisposed Or Not dialog.Visible)
                       End Sub)
    End Sub

End Class
