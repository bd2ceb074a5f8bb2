' Stand-in for the Keithley 3706A mainframe's driver, which these machines lack along with the
' instrument itself. It holds only the members that the program calls. The simulated instrument is
' the text file Ke37XX.sim beside the program: "resource=", "model=", "slotN=" (card model in slot
' N) and "NNNN=value" lines for the DIO channels, read afresh at every call.

Public Enum Ke37XXDIOModeEnum
    Ke37XXDIOModeInput
End Enum

Public Class Ke37XX
    Private IsOpen As Boolean = False
    Private ReadOnly Errors As New Queue(Of KeyValuePair(Of Integer, String))

    Public ReadOnly Property Utility As New Ke37XXUtility With {.Rack = Me}
    Public ReadOnly Property Identity As New Ke37XXIdentity With {.Rack = Me}
    Public ReadOnly Property System As New Ke37XXSystem With {.Rack = Me}
    Public ReadOnly Property DIO As New Ke37XXDIO With {.Rack = Me}
    Public ReadOnly Property Channel As New Ke37XXChannel With {.Rack = Me}

    Public Sub Initialize(ResourceName As String, IdQuery As Boolean, Reset As Boolean, OptionString As String)
        Dim Resource As String = Nothing
        If Not ReadSim().TryGetValue("resource", Resource) OrElse Not String.Equals(Resource, ResourceName, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("No instrument answers at " & ResourceName)
        End If
        Errors.Clear()
        IsOpen = True
    End Sub

    Public ReadOnly Property Initialized As Boolean
        Get
            Return IsOpen
        End Get
    End Property

    Public Sub Close()
        CheckOpen()
        IsOpen = False
    End Sub

    Friend Sub CheckOpen()
        If Not IsOpen Then Throw New InvalidOperationException("The instrument session is not open")
    End Sub

    ''' <summary>
    ''' The simulated instrument's state, a key per line; Nothing for a key it lacks.
    ''' </summary>
    Friend Function SimValue(Key As String) As String
        Dim Value As String = Nothing
        CheckOpen()
        ReadSim().TryGetValue(Key, Value)
        Return Value
    End Function

    Private Shared Function ReadSim() As Dictionary(Of String, String)
        Dim Sim As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each Line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Ke37XX.sim"))
            Dim Eq As Integer = Line.IndexOf("="c)
            If Eq > 0 AndAlso Not Line.TrimStart.StartsWith("#") Then Sim(Line.Substring(0, Eq).Trim) = Line.Substring(Eq + 1).Trim
        Next
        Return Sim
    End Function

    Friend Sub QueueError(Code As Integer, Message As String)
        Errors.Enqueue(New KeyValuePair(Of Integer, String)(Code, Message))
    End Sub

    Friend Sub PopError(ByRef Code As Integer, ByRef Message As String)
        CheckOpen()
        If Errors.Count = 0 Then
            Code = 0
            Message = "Queue Is Empty"
        Else
            Dim E As KeyValuePair(Of Integer, String) = Errors.Dequeue()
            Code = E.Key
            Message = E.Value
        End If
    End Sub

    Friend Sub ClearErrors()
        CheckOpen()
        Errors.Clear()
    End Sub
End Class

''' <summary>
''' A group of the driver's members, working on the session that made it.
''' </summary>
Public MustInherit Class Ke37XXGroup
    Friend Rack As Ke37XX
End Class

Public Class Ke37XXUtility
    Inherits Ke37XXGroup

    Public Sub Reset()
        Rack.ClearErrors()
    End Sub

    Public Sub ErrorQuery(ByRef ErrorCode As Integer, ByRef ErrorMessage As String)
        Rack.PopError(ErrorCode, ErrorMessage)
    End Sub
End Class

Public Class Ke37XXIdentity
    Inherits Ke37XXGroup

    Public ReadOnly Property InstrumentModel As String
        Get
            Return If(Rack.SimValue("model"), String.Empty)
        End Get
    End Property
End Class

Public Class Ke37XXSystem
    Inherits Ke37XXGroup

    Public ReadOnly Property Card As Ke37XXCard
        Get
            Return New Ke37XXCard With {.Rack = Rack}
        End Get
    End Property
End Class

Public Class Ke37XXCard
    Inherits Ke37XXGroup

    ''' <summary>
    ''' Model is the "slotN" line of the file, empty for an empty slot; the other details are empty.
    ''' </summary>
    Public Sub GetCardIdentification(Slot As Integer, ByRef Model As String, ByRef CardType As String, ByRef HardwareRevision As String, ByRef SerialNumber As String)
        Model = If(Rack.SimValue("slot" & Slot.ToString), String.Empty)
        CardType = String.Empty
        HardwareRevision = String.Empty
        SerialNumber = String.Empty
    End Sub
End Class

Public Class Ke37XXDIO
    Inherits Ke37XXGroup

    ''' <summary>
    ''' The simulated lines are inputs only, so the mode is taken and not kept.
    ''' </summary>
    Public Sub SetMode(ChannelName As String, Mode As Ke37XXDIOModeEnum)
        Rack.CheckOpen()
    End Sub
End Class

Public Class Ke37XXChannel
    Inherits Ke37XXGroup

    ''' <summary>
    ''' The channel's line of the file; a channel with no line queues an error and reads 0.
    ''' </summary>
    Public Function ReadSingleChannel(ChannelName As String) As Double
        Dim Value As String = Rack.SimValue(ChannelName)
        If Value Is Nothing Then
            Rack.QueueError(-222, "Channel not found: " & ChannelName)
            Return 0
        End If
        Return Double.Parse(Value, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
