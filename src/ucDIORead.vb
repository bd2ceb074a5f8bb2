''' <summary>
''' Shows one eight-bit digital I/O port as eight indicator controls: Init stores the channel number
''' in Address and shows it as the group box caption, and SetPortValue recolours all eight
''' indicators from one byte while SuspendEvents is held true.
''' </summary>
Public Class ucDIORead
    Public Event OutputStateChanged(ByVal Address As Integer, ByVal Bit As Integer, ByVal State As Boolean)

    Public Address As Integer = 0
    Private SuspendEvents As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init(ByVal ChannelNumber As Integer)
        Address = ChannelNumber
        DIOChannelGroup.Text = ChannelNumber.ToString
    End Sub

    Public Sub SetPortValue(ByVal Value As Byte)
        SuspendEvents = True
        Try
            For Bit As Integer = 0 To 7
                Dim C As Color
                ' Masks out one bit; for Value 5 (binary 101), bits 0 and 2 turn red and the other
                ' six turn silver.
                If (Value And (1 << Bit)) > 0 Then
                    C = Color.Red
                Else
                    C = Color.Silver
                End If
                Select Case Bit
                    Case 0
                        LED0.BackColor = C
                    Case 1
                        LED1.BackColor = C
                    Case 2
                        LED2.BackColor = C
                    Case 3
                        LED3.BackColor = C
                    Case 4
                        LED4.BackColor = C
                    Case 5
                        LED5.BackColor = C
                    Case 6
                        LED6.BackColor = C
                    Case 7
                        LED7.BackColor = C
                End Select
            Next
        Finally
            ' Runs even if a colour update throws, so the flag never stays set.
            SuspendEvents = False
        End Try
    End Sub

End Class
