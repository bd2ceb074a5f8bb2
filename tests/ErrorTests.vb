''' <summary>
''' Checks how the Keithley 3706A DMM and 3750 DIO objects report failures through InittedOK,
''' Equip_Error and DeviceStatusEvent. Each case first writes ccitestapi.ini and Ke37XX.sim with
''' Setup and breaks one line of them. It then builds a DMM, and a DIO on top of it, and checks the
''' exact message. Each case closes the DMM before rewriting the files or finishing, so the next
''' session starts from a closed rack. ErrorQueueTests drives the shared error-queue reading through
''' a small device whose ErrorQuery hands back queued codes.
''' </summary>
Public Class InitErrorTests
    <Fact>
    Sub MissingOrUnparsableIniValueFailsInit()
        Setup(GoodIni.Replace("cardslot=3", ""))
        Dim DMM As New DMM_Keithley3706A(1, IniFileName)
        Dim DIO As New DIO_Keithley3750(1, IniFileName, DMM)
        Assert.False(DIO.InittedOK)
        Assert.Equal("slot location not found", DIO.Equip_Error)
        DMM.CloseDevice()
        ' "10x0" is not a number, so the DMM fails while reading its settings; the parse details
        ' follow the fixed prefix, hence StartsWith.
        Setup(GoodIni.Replace("basechannel=1000", "basechannel=10x0"))
        DMM = New DMM_Keithley3706A(1, IniFileName)
        Assert.False(DMM.InittedOK)
        Assert.StartsWith("basechannel parse error: ", DMM.Equip_Error)
    End Sub

    <Fact>
    Sub NoInstrumentAtTheResourceGivesInitException()
        ' The simulated rack answers only at otherhost, so Initialize throws for the localhost
        ' resource; the error query that follows also fails because the session never opened,
        ' giving the -999 part of the message.
        Setup(Sim:=GoodSim.Replace("localhost", "otherhost"))
        Dim DMM As New DMM_Keithley3706A(1, IniFileName)
        Assert.False(DMM.InittedOK)
        Assert.Null(DMM.KeithleyRack)
        Assert.Matches("^Init Exception : .*TCPIP0::LOCALHOST::INSTR -999,ErrorQuery exception: ", DMM.Equip_Error)
    End Sub

    ''' <summary>
    ''' A DMM that is not a 3706A.
    ''' </summary>
    Private Class OtherDMM
        Inherits DMM_Class
    End Class

    <Fact>
    Sub No3750InTheSlotOrNo3706AFailsDIOInit()
        ' Slot 3 now reports a 3720, so the card check rejects it even though the DMM opened.
        Setup(Sim:=GoodSim.Replace("slot3=3750", "slot3=3720"))
        Dim DMM As New DMM_Keithley3706A(1, IniFileName)
        Dim DIO As New DIO_Keithley3750(1, IniFileName, DMM)
        Assert.False(DIO.InittedOK)
        Assert.Equal("3750 Card not found in slot 3", DIO.Equip_Error)
        DMM.CloseDevice()
        ' OtherDMM is not a 3706A, and a DIO refused this way lists only "Not initialized!" as its
        ' channels.
        DIO = New DIO_Keithley3750(1, IniFileName, New OtherDMM)
        Assert.Equal("Incorrect DMM type for 3750", DIO.Equip_Error)
        Assert.Equal({"Not initialized!"}, DIO.TextChannelList())
    End Sub
End Class

Public Class ReadErrorTests
    <Fact>
    Sub ChannelErrorFailsTheReadAndIsReported()
        ' Without a 3002 line the simulated read queues error -222 and returns 0, which ReadByte
        ' must turn into a failure. The later 3001 read shows that one failed channel does not
        ' block the others.
        Setup(Sim:=GoodSim.Replace("3002=170", ""))
        Dim DMM As New DMM_Keithley3706A(1, IniFileName)
        Dim DIO As New DIO_Keithley3750(1, IniFileName, DMM)
        Dim Said As String = Nothing
        Dim Value As Byte
        AddHandler DIO.DeviceStatusEvent, Sub(S) Said = S
        Assert.False(DIO.ReadByte(3002, Value))
        Assert.Equal("-222,Channel not found: 3002", DIO.Equip_Error)
        Assert.Equal("3750: -222,Channel not found: 3002", Said)
        Assert.True(DIO.ReadByte(3001, Value))
        Assert.Equal(5, Value)
        DMM.CloseDevice()
    End Sub

    <Fact>
    Sub ReadingOutsideAByteFails()
        ' 256 is one past the top of a Byte, so the conversion throws inside ReadByte.
        Setup(Sim:=GoodSim.Replace("3001=5", "3001=256"))
        Dim DMM As New DMM_Keithley3706A(1, IniFileName)
        Dim DIO As New DIO_Keithley3750(1, IniFileName, DMM)
        Dim Value As Byte
        Assert.False(DIO.ReadByte(3001, Value))
        Assert.StartsWith("Keithley Rack ReadByte DIO exception: ", DIO.Equip_Error)
        DMM.CloseDevice()
    End Sub
End Class

Public Class ErrorQueueTests
    ''' <summary>
    ''' A device whose instrument reports the queued codes, then 0.
    ''' </summary>
    Private Class QueuedDevice
        Inherits Device_Class
        ''' <summary>
        ''' Once this is empty, ErrorQuery reports code 0, which ends the reading loop.
        ''' </summary>
        Friend ReadOnly Codes As New Queue(Of Integer)

        Friend Overrides Function DeviceType() As Device_Type
            Return Device_Type.dtNone
        End Function
        Friend Overrides Function TextChannelList() As String()
            Return {}
        End Function
        Protected Overrides Sub ErrorQuery(ByRef errCode As Integer, ByRef errMsg As String)
            errCode = If(Codes.Count > 0, Codes.Dequeue(), 0)
            errMsg = "E" & errCode
        End Sub
        Function ReadAll(ByRef ErrorCodes As String) As Boolean
            Return ReadInstrumentErrors(ErrorCodes)
        End Function
        Function Flush(ByRef ErrorCodes As String) As Boolean
            Return FlushInstrumentErrors(ErrorCodes)
        End Function
    End Class

    <Fact>
    Sub ReadAllReportsEveryErrorUntilZero()
        Dim Device As New QueuedDevice
        Dim ErrorCodes As String = Nothing
        Device.Codes.Enqueue(-100)
        Device.Codes.Enqueue(-200)
        ' Codes come back as "code,message" pairs joined by " | ", and True means at least one was
        ' nonzero. A second call finds only 0 and reports it.
        Assert.True(Device.ReadAll(ErrorCodes))
        Assert.Equal("-100,E-100 | -200,E-200", ErrorCodes)
        Assert.False(Device.ReadAll(ErrorCodes))
        Assert.Equal("0,E0", ErrorCodes)
    End Sub

    <Fact>
    Sub FlushDrainsWithoutFailing()
        Dim Device As New QueuedDevice
        Dim ErrorCodes As String = Nothing
        Device.Codes.Enqueue(-300)
        Device.Codes.Enqueue(-400)
        ' Flush empties the same queue but returns False even when it found errors.
        Assert.False(Device.Flush(ErrorCodes))
        Assert.Equal("-300,E-300 | -400,E-400", ErrorCodes)
    End Sub

    <Fact>
    Sub StripKeepsPrintableCharactersOnly()
        ' Tab, CR, LF and é are dropped while the space survives, leaving "ERR 1".
        Assert.Equal("ERR 1", Device_Class.Strip("ERR" & vbTab & " 1" & vbCrLf & ChrW(233)))
    End Sub
End Class
