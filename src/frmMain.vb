' Opens the DMM and DIO drivers from an INI file beside the executable, logs their status events
' and polls four DIO ports on a timer. The DIO is built on the DMM, BaseChannel offsets every port
' number, and polling runs only while a DIO object exists.
Option Explicit On
Public Class frmMain

    Private WithEvents DMM As DMM_Keithley3706A
    Private WithEvents DIO As DIO_Keithley3750
    Private BaseChannel As Integer = 0

    ''' <summary>
    ''' Shared sink for both drivers' status events, with each line prefixed by a millisecond
    ''' timestamp.
    ''' </summary>
    Private Sub Status(ByVal S As String) Handles DMM.DeviceStatusEvent, DIO.DeviceStatusEvent
        txtStatus.AppendText(Now.ToString("HH:mm:ss.fff ") & S & vbCrLf)
    End Sub

    Private Sub btnInit_Click(sender As Object, e As EventArgs) Handles btnInit.Click
        Dim sInstrFile As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ccitestapi.ini"
        ' Releases any previous session so a repeated Init doesn't leave the old DMM open.
        btnClose.PerformClick()
        Status("Initializing DMM...")
        DMM = New DMM_Keithley3706A(1, sInstrFile)
        If DMM.InittedOK = False Then
            Status("Error: " & DMM.Equip_Error)
            Exit Sub
        End If
        Status("OK")

        BaseChannel = DMM.BaseChannel()

        Status("Initializing DIO...")
        ' The DIO is built with the DMM instance, so the DMM must initialize first.
        DIO = New DIO_Keithley3750(1, sInstrFile, DMM)
        If DIO.InittedOK = False Then
            Status("Error: " & DIO.Equip_Error)
            Exit Sub
        End If
        Status("OK, Channels: ")
        For Each s As String In DIO.TextChannelList()
            Status(s)
        Next
        ' Port numbers are offsets from BaseChannel. For example, base 0 gives 3001 to 3004, and
        ' the timer uses the same formula.
        UcDIORead1.Init(3001 + BaseChannel)
        UcDIORead2.Init(3002 + BaseChannel)
        UcDIORead3.Init(3003 + BaseChannel)
        UcDIORead4.Init(3004 + BaseChannel)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If DMM Is Nothing = False Then
            Status("Closing DMM...")
            ' Clearing DIO makes later timer ticks skip polling once the DMM is closed.
            DIO = Nothing
            DMM.CloseDevice()
            Status("Closed")
            DMM = Nothing
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        btnClose.PerformClick()
    End Sub

    Private Sub DIOTimer_Tick(sender As Object, e As EventArgs) Handles DIOTimer.Tick
        Dim b As Byte
        If DIO Is Nothing = False Then
            ' A display updates only when ReadByte reports success, otherwise it keeps its last
            ' value.
            If DIO.ReadByte(BaseChannel + 3001, b) Then UcDIORead1.SetPortValue(b)
            If DIO.ReadByte(BaseChannel + 3002, b) Then UcDIORead2.SetPortValue(b)
            If DIO.ReadByte(BaseChannel + 3003, b) Then UcDIORead3.SetPortValue(b)
            If DIO.ReadByte(BaseChannel + 3004, b) Then UcDIORead4.SetPortValue(b)
        End If

    End Sub
End Class
