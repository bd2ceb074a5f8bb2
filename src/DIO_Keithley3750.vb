' Drives a 3750 card hosted in a Keithley 3706A mainframe as a digital input device, reusing the
' mainframe's driver session instead of opening its own. The constructor locates the card from its
' INI slot, verifies the DMM type and card model, then switches five ports to input, and sets
' InittedOK only after every step succeeds. Callers use global channel numbers that include the
' mainframe's BaseChannel, and ReadByte removes that offset before querying the instrument.
Imports Keithley.Ke37XX.Interop
Friend Class DIO_Keithley3750
    Inherits DIO_Class

    Const NumDIOPorts As Integer = 5
    Private Mainframe As DMM_Keithley3706A

    Friend Sub New(Index As Integer, INIFileName As String, MyDMM As DMM_Class)
        Dim SysCardType As String = String.Empty
        Dim SerialNumber As String = String.Empty
        Dim HWRev As String = String.Empty
        Dim MyChannel As String
        Dim SlotChannel As Integer
        Const BaseChannelMult As Integer = 1000

        ' Must run before ReadDeviceAndAddress so that it reads cardslot instead of basechannel
        ' and skips the device key; slot 2 gives MyAddress 2000.
        HostedCard(BaseChannelMult)

        If Not MyDMM.DMM_Type = DMM_Class.DMMType.dmmKeithley3706A Then
            DeviceError("Incorrect DMM type for 3750")
            Exit Sub
        End If
        Mainframe = MyDMM

        '***************************
        'Read INI file for configuration parameters
        If Not ReadDeviceAndAddress("DIO" & Index.ToString, INIFileName) Then Exit Sub
        '***************************
        'Connect to the card
        Try
            With Mainframe.KeithleyRack.System.Card
                .GetCardIdentification(CardSlot, MyDevice, SysCardType, HWRev, SerialNumber)
                ' MyDevice is filled here from the card's identification, not from the INI file.
                If Not MyDevice.ToUpper = "3750" Then
                    DeviceError("3750 Card not found in slot " & CardSlot.ToString) : Exit Sub
                End If
            End With
        Catch ex As Exception
            DeviceException("Keithley Rack Supply card exception: " & ex.Message)
            Exit Sub
        End Try
        '**************************************
        '* Initialize the card
        Try
            ' Setup digital input lines
            For i As Integer = 0 To NumDIOPorts - 1
                ' Ports are numbered from one past the slot address, so slot 2 sets channels 2001
                ' to 2005.
                SlotChannel = MyAddress + i + 1
                MyChannel = SlotChannel.ToString
                Mainframe.KeithleyRack.DIO.SetMode(MyChannel, Keithley.Ke37XX.Interop.Ke37XXDIOModeEnum.Ke37XXDIOModeInput)
            Next
        Catch ex As Exception
            DeviceException("Keithley Rack InitDIO parameter exception: " & ex.Message)
            Exit Sub
        End Try
        '*********
        'All done.
        '*********
        InittedOK = True
    End Sub


    Friend Overrides Function TextChannelList() As String()
        If Mainframe Is Nothing Then Return New String() {"Not initialized!"}
        Return New String() {CStr(Mainframe.BaseChannel + MyAddress + 1) & " - " & CStr(Mainframe.BaseChannel + MyAddress + NumDIOPorts) & " DIO Keithley 3750"}
    End Function

    Friend Overrides Function ReadByte(ByVal Channel As Integer, ByRef Value As Byte) As Boolean
        Dim MyResult As Double

        ReadByte = False
        Value = &HFF
        If Not InittedOK Then DeviceError("DIO Not Initialized") : Exit Function

        ' Converts the global channel back to the instrument's slot-based number, e.g. 2001 with a
        ' BaseChannel of 0 stays 2001.
        Channel -= Mainframe.BaseChannel
        Try
            MyResult = Mainframe.KeithleyRack.Channel.ReadSingleChannel(Channel.ToString)
            Value = CByte(MyResult)
            If Not CheckError(Mainframe.CardReadError(Equip_Error)) Then Exit Function
        Catch ex As Exception
            DeviceException("Keithley Rack ReadByte DIO exception: " & ex.Message)
            Exit Function
        End Try

        ReadByte = True
    End Function

End Class
