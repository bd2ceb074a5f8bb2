''' <summary>
''' Base for every instrument. InittedOK stays False until a subclass has finished all of its setup
''' steps. Errors go into Equip_Error and are also raised through DeviceStatusEvent.
''' </summary>
Friend MustInherit Class Device_Class
    Friend InittedOK As Boolean = False                     ' used to denote that the device was created and communication can commence.
    Friend Equip_Error As String = String.Empty             ' Error string, depending on device used, might be used by calling function.
    Friend Event DeviceStatusEvent(ByVal Status As String)  ' Event used to send text status strings to calling function.
    Protected MyAddress As Integer = 1000
    Protected MyDevice As String = String.Empty
    ''' <summary>
    ''' Zero means a standalone instrument that reads "basechannel" and "device". A positive value
    ''' means a card hosted in a slot, and the value is the multiplier that turns the slot into an
    ''' address.
    ''' </summary>
    Private HostedCardMultiplier As Integer = 0
    Protected CardSlot As Integer = 0

    Friend Class Device_Address_Range
        Public RangeLow As Integer
        Public RangeHigh As Integer
        Public DeviceDescription As String
    End Class

    Friend MustOverride Function DeviceType() As Device_Type
    Friend MustOverride Function TextChannelList() As String()
    '************************************************************
    '* end of virtual functions
    '************************************************************
    ''' <summary>
    ''' Helper function for sending status text to calling function.
    ''' </summary>
    ''' <param name="Status">Status text.</param>
    ''' <param name="ForceRaise">Force status event.</param>
    Protected Sub DeviceStatus(Status As String, Optional ByVal ForceRaise As Boolean = False)
        ' Status text is dropped unless ForceRaise is True.
        If Not ForceRaise Then Exit Sub
        Status = Device_Class.Strip(Status)
        RaiseEvent DeviceStatusEvent(Status)
    End Sub

    ''' <summary>
    ''' Helper function for sending error text to calling function.
    ''' </summary>
    ''' <param name="sError">Error text.</param>
    Protected Sub DeviceError(ByVal sError As String)
        ' The message prefix is MyDevice. For a hosted card this is empty until the card
        ' identification fills it in.
        Equip_Error = Strip(sError)
        RaiseEvent DeviceStatusEvent(MyDevice & ": " & Equip_Error)
    End Sub

    ''' <summary>
    ''' Helper function for sending exception report to calling function.
    ''' </summary>
    ''' <param name="sError">Exception text.</param>
    Protected Sub DeviceException(ByVal sError As String)
        DeviceError(sError)
    End Sub

    ''' <summary>
    ''' Inverse function of function name.
    ''' </summary>
    ''' <param name="bError">True on error condition.</param>
    ''' <returns>False in an error state.</returns>
    Protected Function CheckError(bError As Boolean) As Boolean
        ' Reports the text that is already in Equip_Error, so the caller must load it before
        ' calling this.
        If bError Then DeviceError(Equip_Error)
        Return Not bError
    End Function

    ''' <summary>
    ''' Read the card slot and calculate the card address.
    ''' </summary>
    ''' <param name="DeviceSection">INI file section name.</param>
    ''' <param name="INIFileName">INI file name and path.</param>
    ''' <returns>True on success.</returns>
    Private Function ReadSlotAddress(ByVal DeviceSection As String, ByVal INIFileName As String) As Boolean
        Dim sCardSlot As String = String.Empty
        Dim bOK As Boolean = False

        sCardSlot = IniFile.ReadINIFile(DeviceSection, "cardslot", String.Empty, INIFileName, False, False)
        ' A missing key is reported here, so Integer.Parse never sees an empty string.
        If sCardSlot = String.Empty Then DeviceError("slot location not found") : Return bOK

        Try
            CardSlot = Integer.Parse(sCardSlot)
            ' Slot 2 with multiplier 1000 gives address 2000. Card channels are then numbered 2001
            ' and up.
            MyAddress = CardSlot * HostedCardMultiplier
            bOK = True
        Catch ex As Exception
            ' A non-numeric or out-of-range slot lands here, and MyAddress keeps its previous
            ' value.
            DeviceError("slot location parse error: " & ex.Message)
        End Try

        Return bOK
    End Function

    ''' <param name="DeviceSection">INI file section name.</param>
    ''' <param name="INIFileName">INI file name and path.</param>
    ''' <returns>True on success.</returns>
    Friend Function ReadDeviceAndAddress(ByVal DeviceSection As String, ByVal INIFileName As String) As Boolean
        Dim sDevice As String = String.Empty
        Dim sAddress As String = String.Empty
        Dim lookFor As String = "basechannel"
        Dim bOK As Boolean = False

        ' HostedCard must run before this call, or the card is read as a standalone instrument.
        If HostedCardMultiplier > 0 Then
            If Not ReadSlotAddress(DeviceSection, INIFileName) Then Return False
        Else
            sAddress = IniFile.ReadINIFile(DeviceSection, lookFor, String.Empty, INIFileName, False, False)
            If sAddress = String.Empty Then DeviceError(lookFor & " not found") : Return bOK
            Try
                MyAddress = Integer.Parse(sAddress)
            Catch ex As Exception
                DeviceError(lookFor & " parse error: " & ex.Message)
                Return bOK
            End Try
        End If

        ' Hosted cards skip "device". Their name comes from the card itself later.
        If HostedCardMultiplier = 0 Then
            sDevice = IniFile.ReadINIFile(DeviceSection, "device", String.Empty, INIFileName, False, False)
            If sDevice = String.Empty Then DeviceError("Device Parameter Not Specified") : Return bOK
            ' Upper-cased and trimmed because the DMM passes this string to the driver as its
            ' resource name.
            MyDevice = sDevice.ToUpper.Trim
        End If

        bOK = True
        Return bOK
    End Function

    ''' <summary>
    ''' Does nothing if not overridden.
    ''' </summary>
    Friend Overridable Sub CloseDevice()
    End Sub

    Protected Sub HostedCard(ByVal CardAddressMultiplier As Integer)
        HostedCardMultiplier = CardAddressMultiplier
    End Sub

    ''' <summary>
    ''' The default reports no error, so the error-reading loop stops after one pass.
    ''' </summary>
    Protected Overridable Sub ErrorQuery(ByRef errCode As Integer, ByRef errMsg As String)
        errCode = 0
        errMsg = "OK"
    End Sub

    ''' <summary>
    ''' Checks string Code to see if it contains only numbers and symbols '+' and '-'.
    ''' </summary>
    ''' <param name="Code">String to parse</param>
    ''' <returns>True if string is all numeric.</returns>
    Private Function AllNumbers(ByVal Code As String) As Boolean
        ' An empty string counts as all numbers. A lone "+" or "-" also passes and fails later in
        ' Integer.Parse.
        Do While Code.Length > 0
            If "01234567890+-".IndexOf(Code(0)) < 0 Then Return False
            Code = Code.Substring(1)
        Loop
        Return True
    End Function

    ''' <param name="NoErrorString">If error code not specified, look for this to confirm no error.</param>
    Protected Sub ParseQuery(ByVal QueryResult As String, ByRef errCode As Integer, ByRef errMsg As String, Optional ByVal NoErrorString As String = "NO ERROR")
        Dim bNum As Boolean = True

        QueryResult = QueryResult.Trim()
        errCode = -1
        errMsg = QueryResult
        Dim ComLoc As Integer = QueryResult.IndexOf(","c)
        Dim CodeStr As String
        ' A comma at index 0 is not treated as a separator, so the whole reply is checked as a
        ' code.
        If ComLoc > 0 Then
            CodeStr = errMsg.Substring(0, ComLoc)
            bNum = AllNumbers(CodeStr)
            ' "-113,Undefined header" gives code -113 and message "Undefined header".
            If bNum Then errMsg = errMsg.Substring(ComLoc + 1) 'Remaining string is the error message.
        Else
            CodeStr = errMsg
            ' An empty reply passes here, then fails to parse and ends as code -999.
            bNum = AllNumbers(CodeStr)
            If bNum Then errMsg = String.Empty 'No error message returned with code.
        End If
        If bNum Then
            Try
                errCode = Integer.Parse(CodeStr)
                If errMsg = String.Empty Then
                    errMsg = SCPIError.SCPIErrorToString(errCode)
                Else
                    errMsg = errMsg.Trim
                End If
            Catch ex As Exception
                errCode = -999
                errMsg = "exception parsing <" & CodeStr & ">: " & errMsg
            End Try
        Else
            errCode = -1
            ' The message is upper-cased first, so NoErrorString must be given in upper case.
            If errMsg.ToUpper.Contains(NoErrorString) Then            'Look for a proper response
                errCode = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Read errors from instrument.
    ''' </summary>
    ''' <param name="ErrorCodes">Returns a list of errors read.</param>
    ''' <param name="AllErrors">Read all errors from instrument stack.</param>
    ''' <param name="ReportAnyError">Report any error found in the return value.</param>
    ''' <returns>True if an error was found and reported.</returns>
    Private Function intReadInstrumentErrors(ByRef ErrorCodes As String, ByVal AllErrors As Boolean, ByVal ReportAnyError As Boolean) As Boolean
        ' ErrorCodes is built as "code,message" entries joined by " | ".
        Dim ErrCode As Integer = 0
        Dim ErrMsg As String = String.Empty
        Dim ErrorFound As Boolean = False
        Dim retVal As Boolean = True

        ErrorCodes = String.Empty

        Do
            ' A timeout is retried, three attempts in all. Any other exception stops at the first
            ' attempt.
            Dim retry As Integer = 2
            Dim trying As Boolean
            Do
                Try
                    ErrorQuery(ErrCode, ErrMsg)
                    Exit Do
                Catch ex As Exception
                    trying = ex.Message.ToUpper.Contains("ERROR_TMO") OrElse ex.Message.ToUpper.Contains("TIMEOUT")
                    retry -= 1
                    If retry < 0 Or Not trying Then
                        If trying Then
                            ' already done 3 attempts
                            ErrorCodes = "-365,ErrorQuery timeout (retried 3 times): " & ex.Message
                        Else
                            ErrorCodes = "-999,ErrorQuery exception: " & ex.Message
                        End If
                        ' A failed query marks the device unusable. It returns True even for a
                        ' flush, with a -365 or -999 entry.
                        InittedOK = False
                        Return retVal
                    End If
                End Try
            Loop
            ' A zero code is recorded only when it is the first entry. A clean read gives
            ' "0,message", but a zero that ends a run of errors is not appended.
            If ErrCode <> 0 Or ErrorCodes = String.Empty Then
                If ErrorCodes <> String.Empty Then
                    ErrorCodes = ErrorCodes & " | "
                End If
                ErrorCodes = ErrorCodes & ErrCode & "," & ErrMsg
            End If
            ErrorFound = ErrorFound Or ErrCode <> 0
            If AllErrors Then
                ' With AllErrors the loop ends only when a zero code is read or the query fails.
                If ErrCode = 0 Then Exit Do
            Else
                Exit Do
            End If
        Loop

        ' A flush always returns False after successful reads. Any errors found are left only in
        ' ErrorCodes.
        Return ErrorFound And ReportAnyError
    End Function

    Protected Function ReadInstrumentError(ByRef ErrorCodes As String) As Boolean
        Return intReadInstrumentErrors(ErrorCodes, False, True)
    End Function

    Protected Function ReadInstrumentErrors(ByRef ErrorCodes As String) As Boolean
        Return intReadInstrumentErrors(ErrorCodes, True, True)
    End Function

    Protected Function FlushInstrumentErrors(ByRef ErrorCodes As String) As Boolean
        Return intReadInstrumentErrors(ErrorCodes, True, False)
    End Function

    ''' <summary>
    ''' Strips any string of all but codes &H20 thru &H7E.
    ''' </summary>
    ''' <param name="S">String to modify.</param>
    ''' <returns>Modified input string.</returns>
    Friend Shared Function Strip(ByVal S As String) As String
        Dim i As Integer = 0
        ' Removes control characters such as trailing CR/LF: "ERR" & vbCrLf becomes "ERR". A
        ' Nothing argument throws.
        Do While i < S.Length
            If S(i) < " "c Or S(i) > "~"c Then
                S = S.Remove(i, 1)
            Else
                i += 1
            End If
        Loop
        Return S
    End Function
End Class
