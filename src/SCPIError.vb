''' <summary>
''' Turns an integer error number into a fixed English description through a single Shared function,
''' so callers never need to create an instance and no state is kept between calls. A caller passes
''' in the number it has and gets back a display string. The listed codes are all negative and
''' grouped by hundreds: the -1xx texts describe problems with command syntax and data, the -2xx
''' texts describe execution problems, the -3xx texts describe device and system faults, and the
''' -4xx texts describe query problems. -999 stands apart as an internal exception. Every other
''' number, including zero and any positive value, gets one generic text.
''' </summary>
Class SCPIError
    ''' <summary>
    ''' The result is set by assigning to the function name inside each branch, and VB returns that
    ''' value when the function ends; there is no early Return. Because a Case Else branch exists,
    ''' every input reaches an assignment, so the function never returns Nothing and never throws
    ''' for an unknown number.
    ''' </summary>
    Public Shared Function SCPIErrorToString(ErrorNumber As Integer) As String
        ' Each Case matches one exact value, and no value appears twice, so the order of the
        ' branches does not change the result. Numbers that fall in the gaps between listed cases
        ' are not rounded to a nearby code. For example, -106 and -107 are not listed, so they
        ' reach Case Else and return "Error not defined".
        Select Case ErrorNumber
            ' In each hundred, the round number carries the general category text. The codes that
            ' follow it in the same block carry more specific texts within that category.
            Case -100
                SCPIErrorToString = "Command error"
            Case -101
                SCPIErrorToString = "Invalid character"
            Case -102
                SCPIErrorToString = "Syntax error"
            Case -103
                SCPIErrorToString = "Invalid separator"
            Case -104
                SCPIErrorToString = "Data type error"
            Case -105
                SCPIErrorToString = "GET not allowed"
            Case -108
                SCPIErrorToString = "Parameter not allowed"
            Case -109
                SCPIErrorToString = "Missing parameter"
            Case -110
                SCPIErrorToString = "Command header error"
            Case -111
                SCPIErrorToString = "Header separator error"
            Case -112
                SCPIErrorToString = "Program mnemonic too long"
            Case -113
                SCPIErrorToString = "Undefined header"
            Case -114
                SCPIErrorToString = "Header suffix out of range"
            Case -115
                SCPIErrorToString = "Unexpected number of parameters"
            ' Codes -120 to -128 cover problems with numeric parameters. -122 and -125 to -127 are
            ' not listed and fall through to the generic text.
            Case -120
                SCPIErrorToString = "Numeric data error"
            Case -121
                SCPIErrorToString = "Invalid character in number"
            Case -123
                SCPIErrorToString = "Exponent too large"
            Case -124
                SCPIErrorToString = "Too many digits"
            Case -128
                SCPIErrorToString = "Numeric data not allowed"
            Case -130
                SCPIErrorToString = "Suffix error"
            Case -131
                SCPIErrorToString = "Invalid suffix"
            Case -134
                SCPIErrorToString = "Suffix too long"
            Case -138
                SCPIErrorToString = "Suffix not allowed"
            Case -140
                SCPIErrorToString = "Character data error"
            Case -141
                SCPIErrorToString = "Invalid character data"
            Case -144
                SCPIErrorToString = "Character data too long"
            Case -148
                SCPIErrorToString = "Character data not allowed"
            Case -150
                SCPIErrorToString = "String data error"
            Case -151
                SCPIErrorToString = "Invalid string data"
            Case -158
                SCPIErrorToString = "String data not allowed"
            Case -160
                SCPIErrorToString = "Block data error"
            Case -161
                SCPIErrorToString = "Invalid block data"
            Case -168
                SCPIErrorToString = "Block data not allowed"
            Case -170
                SCPIErrorToString = "Expression error"
            Case -171
                SCPIErrorToString = "Invalid expression"
            Case -178
                SCPIErrorToString = "Expression data not allowed"
            Case -180
                SCPIErrorToString = "Macro error"
            Case -181
                SCPIErrorToString = "Invalid outside macro definition"
            Case -183
                SCPIErrorToString = "Invalid inside macro definition"
            Case -184
                SCPIErrorToString = "Macro parameter error"
            ' This starts the -2xx block, where -200 is the broad execution error. The sub-blocks
            ' -210, -220, -230, -240, -250, -260, -270, -280 and -290 each begin with their own
            ' general text.
            Case -200
                SCPIErrorToString = "Execution error"
            Case -201
                SCPIErrorToString = "Invalid while in local"
            Case -202
                SCPIErrorToString = "Settings lost due to rtl"
            ' The trailing token is part of the returned string itself. Any caller that compares
            ' or parses the returned text must include it exactly as written here. The same
            ' applies to the other texts in this class that end in a similar token.
            Case -203
                SCPIErrorToString = "Command protected TK024"
            Case -210
                SCPIErrorToString = "Trigger error"
            Case -211
                SCPIErrorToString = "Trigger ignored"
            Case -212
                SCPIErrorToString = "Arm ignored"
            Case -213
                SCPIErrorToString = "Init ignored"
            Case -214
                SCPIErrorToString = "Trigger deadlock"
            Case -215
                SCPIErrorToString = "Arm deadlock"
            Case -220
                SCPIErrorToString = "Parameter error"
            Case -221
                SCPIErrorToString = "Settings conflict"
            Case -222
                SCPIErrorToString = "Data out of range"
            Case -223
                SCPIErrorToString = "Too much data"
            Case -224
                SCPIErrorToString = "Illegal parameter value"
            Case -225
                SCPIErrorToString = "Out of memory"
            Case -226
                SCPIErrorToString = "Lists not same length"
            Case -230
                SCPIErrorToString = "Data corrupt or stale"
            Case -231
                SCPIErrorToString = "Data questionable"
            Case -232
                SCPIErrorToString = "Invalid format PH073"
            Case -233
                SCPIErrorToString = "Invalid version PH073"
            Case -240
                SCPIErrorToString = "Hardware error"
            Case -241
                SCPIErrorToString = "Hardware missing"
            Case -250
                SCPIErrorToString = "Mass storage error"
            Case -251
                SCPIErrorToString = "Missing mass storage"
            Case -252
                SCPIErrorToString = "Missing media"
            Case -253
                SCPIErrorToString = "Corrupt media"
            Case -254
                SCPIErrorToString = "Media full"
            Case -255
                SCPIErrorToString = "Directory full"
            Case -256
                SCPIErrorToString = "File name not found"
            Case -257
                SCPIErrorToString = "File name error"
            Case -258
                SCPIErrorToString = "Media protected"
            ' The text for -260 is identical to the text for -170, and the text for -270 is
            ' identical to the text for -180. -274 and -184 also share "Macro parameter error".
            ' Because of this, a returned string cannot always be mapped back to a single number,
            ' so keep the original number if you need to tell these cases apart.
            Case -260
                SCPIErrorToString = "Expression error"
            Case -261
                SCPIErrorToString = "Math error in expression"
            Case -270
                SCPIErrorToString = "Macro error"
            Case -271
                SCPIErrorToString = "Macro syntax error"
            Case -272
                SCPIErrorToString = "Macro execution error"
            Case -273
                SCPIErrorToString = "Illegal macro label"
            Case -274
                SCPIErrorToString = "Macro parameter error"
            Case -275
                SCPIErrorToString = "Macro definition too long"
            Case -276
                SCPIErrorToString = "Macro recursion error"
            Case -277
                SCPIErrorToString = "Macro redefinition not allowed"
            Case -278
                SCPIErrorToString = "Macro header not found"
            Case -280
                SCPIErrorToString = "Program error"
            Case -281
                SCPIErrorToString = "Cannot create program"
            Case -282
                SCPIErrorToString = "Illegal program name"
            Case -283
                SCPIErrorToString = "Illegal variable name"
            Case -284
                SCPIErrorToString = "Program currently running"
            Case -285
                SCPIErrorToString = "Program syntax error"
            Case -286
                SCPIErrorToString = "Program runtime error"
            Case -290
                SCPIErrorToString = "Memory use error"
            Case -291
                SCPIErrorToString = "Out of memory HP079"
            Case -292
                SCPIErrorToString = "Referenced name does not exist HP079"
            Case -293
                SCPIErrorToString = "Referenced name already exists HP079"
            Case -294
                SCPIErrorToString = "Incompatible type PH076"
            ' This starts the -3xx block, with -300 as the broad device-specific error. System,
            ' memory, self-test, calibration, queue and communication errors follow. -364 is not
            ' listed, so it falls through to the generic text.
            Case -300
                SCPIErrorToString = "Device-specific error"
            Case -310
                SCPIErrorToString = "System error"
            Case -311
                SCPIErrorToString = "Memory error HP098"
            Case -312
                SCPIErrorToString = "PUD memory lost"
            Case -313
                SCPIErrorToString = "Calibration memory lost"
            Case -314
                SCPIErrorToString = "Save/recall memory lost"
            Case -315
                SCPIErrorToString = "Configuration memory lost"
            Case -320
                SCPIErrorToString = "Storage fault HP098"
            Case -321
                SCPIErrorToString = "Out of memory HP098+Edit"
            Case -330
                SCPIErrorToString = "Self-test failed"
            Case -340
                SCPIErrorToString = "Calibration failed TK051"
            Case -350
                SCPIErrorToString = "Queue overflow"
            Case -360
                SCPIErrorToString = "Communication error TK014"
            Case -361
                SCPIErrorToString = "Parity error in program message TK014"
            Case -362
                SCPIErrorToString = "Framing error in program message TK014"
            Case -363
                SCPIErrorToString = "Input buffer overrun HP079"
            Case -365
                SCPIErrorToString = "Time out error"
            ' This starts the -4xx block. Only the multiples of ten from -400 to -440 are listed,
            ' so a value such as -401 returns "Error not defined".
            Case -400
                SCPIErrorToString = "Query error"
            Case -410
                SCPIErrorToString = "Query INTERRUPTED"
            Case -420
                SCPIErrorToString = "Query UNTERMINATED"
            Case -430
                SCPIErrorToString = "Query DEADLOCKED"
            Case -440
                SCPIErrorToString = "Query UNTERMINATED after indefinite response"
            ' -999 lies outside all the grouped ranges above. It is the only listed code below
            ' -440.
            Case -999
                SCPIErrorToString = "Internal exception"
            ' This branch catches every number not listed above: zero, all positive numbers, and
            ' unlisted negative numbers such as -106, -364 or -1000. All of them return the same
            ' text, so a caller cannot tell an unknown code from any other unknown code by the
            ' string alone.
            Case Else
                SCPIErrorToString = "Error not defined"
        End Select
    End Function
End Class
