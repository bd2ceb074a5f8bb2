' The tests share the ccitestapi.ini and Ke37XX.sim beside the test assembly, so they run one at a
' time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Bench
    Friend ReadOnly IniFileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ccitestapi.ini")

    Friend Const GoodIni As String = "[DMM1]
basechannel=1000
device=TCPIP0::localhost::INSTR
[DIO1]
cardslot=3"

    Friend Const GoodSim As String = "resource=TCPIP0::localhost::INSTR
model=3706A
slot3=3750
3001=5
3002=170
3003=255
3004=0
3005=66"

    ''' <summary>
    ''' Writes the settings that the program reads and the state of the simulated instrument.
    ''' </summary>
    Friend Sub Setup(Optional Ini As String = GoodIni, Optional Sim As String = GoodSim)
        File.WriteAllText(IniFileName, Ini)
        File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Ke37XX.sim"), Sim)
    End Sub

    ''' <summary>
    ''' Runs the form's message loop long enough for DIOTimer to tick.
    ''' </summary>
    Friend Sub Pump()
        Dim Until As Date = Now.AddMilliseconds(600)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' The port's LEDs, bit 7 first: 1 for red, 0 for silver.
    ''' </summary>
    Friend Function Lit(Port As ucDIORead) As String
        Return String.Concat({Port.LED7, Port.LED6, Port.LED5, Port.LED4, Port.LED3, Port.LED2, Port.LED1, Port.LED0}.Select(
            Function(Led) If(Led.BackColor = Color.Red, "1", If(Led.BackColor = Color.Silver, "0", "?"))))
    End Function
End Module
