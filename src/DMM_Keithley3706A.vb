' Opens and owns the Keithley 3706A driver session that hosted cards such as the 3750 borrow
' through KeithleyRack, and routes the base class's instrument error queries through that driver.
Imports Keithley.Ke37XX.Interop
Friend Class DMM_Keithley3706A
    Inherits DMM_Class
    Friend KeithleyRack As Ke37XX = Nothing
    Friend Overrides Function DMM_Type() As DMMType
        Return DMMType.dmmKeithley3706A
    End Function

    Friend Sub New(Index As Integer, INIFileName As String)
        Dim OptionString As String = "QueryInstrStatus=true, Simulate=false"
        Dim MyIdent As String

        '*************************
        'Read INI file for configuration parameters
        If Not ReadDeviceAndAddress("DMM" & Index.ToString, INIFileName) Then Exit Sub

        ' An INI basechannel of 1000 yields 0, so slot 2 card channels appear to callers as 2001
        ' onward, matching the instrument's own numbering.
        MyAddress -= 1000 'Offset to Base Channel for a slot in the rack mainframe.
        Try
            'Create the communication module.
            KeithleyRack = New Ke37XX()
            KeithleyRack.Initialize(MyDevice, True, True, OptionString)
            KeithleyRack.Utility.Reset()

            MyIdent = String.Empty
            MyIdent = KeithleyRack.Identity.InstrumentModel()
            SetDMMName("Keithley 3700", MyIdent)
            ' And evaluates both sides, so the error queue is flushed even when Initialized is
            ' False; the flush reports failure only when the error query itself throws.
            InittedOK = KeithleyRack.Initialized() And CheckError(FlushInstrumentErrors(Equip_Error))

        Catch ex As Exception
            InittedOK = False
            DeviceException("Keithley 3700 init exception: " & ex.Message)
            CheckError(ReadInstrumentError(Equip_Error))
            Equip_Error = "Init Exception : " & ex.Message & " " & Equip_Error
            If KeithleyRack IsNot Nothing AndAlso KeithleyRack.Initialized Then KeithleyRack.Close()
            KeithleyRack = Nothing
        End Try
    End Sub

    Friend Overrides Sub CloseDevice()
        If Not KeithleyRack Is Nothing Then
            If KeithleyRack.Initialized Then KeithleyRack.Close()
            KeithleyRack = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Drains the whole error queue into the caller's string and returns True when any nonzero code
    ''' was read, so hosted cards can check for errors after their own reads.
    ''' </summary>
    Friend Function CardReadError(ByRef CardError As String) As Boolean
        Return ReadInstrumentErrors(CardError)
    End Function

    Protected Overrides Sub ErrorQuery(ByRef errCode As Integer, ByRef errMsg As String)
        KeithleyRack.Utility.ErrorQuery(errCode, errMsg)
    End Sub

End Class
