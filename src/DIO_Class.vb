''' <summary>
''' Abstract base for digital I/O devices that reports itself as DIO, whose ReadByte yields 0xFF and
''' records an error until a subclass overrides it.
''' </summary>
Friend MustInherit Class DIO_Class
    Inherits Device_Class

    Public Enum DIOType
        dioVirtual
        dioKeithley3750
    End Enum

    Friend Overrides Function DeviceType() As Device_Type
        Return Device_Type.dtDIO
    End Function
    Friend Overridable Function ReadByte(ByVal Channel As Integer, ByRef Value As Byte) As Boolean
        Value = &HFF
        DeviceError("DIO Channel Number Not Found")
        Return False
    End Function
    Friend Overrides Sub CloseDevice()
    End Sub
End Class
