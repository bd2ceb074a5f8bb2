''' <summary>
''' Drives frmMain through its buttons against the simulated rack and checks the status text and the
''' four port displays. The DIOTimer updates the ports, so tests run Pump before reading the LEDs.
''' Each case sets up the files first and clicks Close last, so the session ends with the form.
''' </summary>
Public Class FrmMainTests
    ''' <summary>
    ''' Calls the protected OnCreateMainForm to build the main form as application startup would,
    ''' without starting the message loop.
    ''' </summary>
    Private Class Start
        Inherits Global.EvtaLor.My.MyApplication
        Function MainFormMade() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Sub StartOpensMainFormWithFourPorts()
        Using Form As frmMain = New Start().MainFormMade()
            Assert.Equal("Keithley 3706A", Form.Text)
            Assert.Equal(4, Form.grpDAQ.Controls.OfType(Of ucDIORead).Count)
        End Using
    End Sub

    <Fact>
    Sub InitializeListsChannelsAndTitlesPorts()
        Setup()
        Using Form As New frmMain
            Form.Show()
            Form.btnInit.PerformClick()
            ' The second click checks that reinitializing first closes the open session.
            Form.btnInit.PerformClick()
            Assert.Matches("Initializing DMM...\r\n\S+ OK\r\n\S+ Initializing DIO...\r\n\S+ OK, Channels: \r\n\S+ 3001 - 3005 DIO Keithley 3750\r\n", Form.txtStatus.Text)
            ' Initialize again first closes the open session.
            Assert.Matches("3750\r\n\S+ Closing DMM...\r\n\S+ Closed\r\n\S+ Initializing DMM", Form.txtStatus.Text)
            Assert.Equal({"3001", "3002", "3003", "3004"}, {Form.UcDIORead1, Form.UcDIORead2, Form.UcDIORead3, Form.UcDIORead4}.Select(Function(P) P.DIOChannelGroup.Text))
            Form.btnClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Sub PortsFollowTheInputs()
        Setup()
        Using Form As New frmMain
            Form.Show()
            Form.btnInit.PerformClick()
            Pump()
            ' 5, 170, 255 and 0 show as their bit patterns, bit 7 first.
            Assert.Equal({"00000101", "10101010", "11111111", "00000000"}, {Lit(Form.UcDIORead1), Lit(Form.UcDIORead2), Lit(Form.UcDIORead3), Lit(Form.UcDIORead4)})
            ' The simulated rack rereads its file on each call, so the next tick shows 128.
            Setup(Sim:=GoodSim.Replace("3001=5", "3001=128"))
            Pump()
            Assert.Equal("10000000", Lit(Form.UcDIORead1))
            Form.btnClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Sub CloseEndsTheSessionAndTheDisplay()
        Setup()
        Using Form As New frmMain
            Form.Show()
            Form.btnInit.PerformClick()
            Pump()
            Form.btnClose.PerformClick()
            Setup(Sim:=GoodSim.Replace("3001=5", "3001=128"))
            Pump()
            ' The port still shows 5, so the display stopped updating after Close.
            Assert.Equal("00000101", Lit(Form.UcDIORead1))
            Assert.Matches("Closing DMM...\r\n\S+ Closed\r\n$", Form.txtStatus.Text)
        End Using
    End Sub
End Class
