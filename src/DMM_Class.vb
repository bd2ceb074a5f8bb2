''' <summary>
''' Abstract base for multimeter devices that reports itself as a DMM and builds its name from a
''' type label plus an optional instrument ID. BaseChannel exposes MyAddress so hosted cards can add
''' or subtract it when converting between card-relative and global channel numbers. TextChannelList
''' lists a single address, or the range MyAddress+1 to MyAddress+InputChannels, and shows only a
''' placeholder until InittedOK is set, which CloseDevice clears.
''' </summary>
Friend MustInherit Class DMM_Class
    Inherits Device_Class

    Friend InputChannels As Integer = 1
    Friend DMMName As String = "DMM"
    Private MuxDMMName As String = "DMM"

    Friend Enum DMMType
        dmmVirtual
        dmmKeithley3706A
    End Enum

    Friend Sub SetDMMName(ByVal DMMType As String, ByVal IDString As String)
        DMMName = "DMM " & DMMType
        MuxDMMName = DMMName
        If IDString <> String.Empty Then DMMName &= ": " & IDString
    End Sub

    Friend Overrides Function DeviceType() As Device_Type
        Return Device_Type.dtDMM
    End Function
    Friend Overridable Function DMM_Type() As DMMType
        Return DMMType.dmmVirtual
    End Function
    '************************************************************
    '* end of virtual functions
    '************************************************************
    Friend Overrides Sub CloseDevice()
        InittedOK = False
    End Sub
    Friend Function BaseChannel() As Integer
        Return MyAddress
    End Function

    Friend Overrides Function TextChannelList() As String()
        Dim List As String() = New String() {"Not initialized!"}
        If Not InittedOK Then Return List
        If InputChannels = 1 Then
            List(0) = CStr(MyAddress) & " " & DMMName
        Else
            List(0) = CStr(MyAddress + 1) & " - " & CStr(MyAddress + InputChannels) & " " & DMMName
        End If
        Return List
    End Function
End Class
