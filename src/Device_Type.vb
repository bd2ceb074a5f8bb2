''' <summary>
''' Numbers the kinds of device the program distinguishes, with zero meaning none.
''' </summary>
Public Enum Device_Type As Integer
    dtNone = 0
    dtDMM = 1
    dtDIO = 2
End Enum
