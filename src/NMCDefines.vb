Option Strict Off
Option Explicit On 
' Calls of the NMC driver DLL, nmclib04.dll, used by Form1.
Public Module NMCDefines

    'Network calls
    Public Declare Function NmcInit Lib "nmclib04.dll" (ByVal portname As String, ByVal baudrate As Integer) As Integer
    ''' <summary>
    ''' Returns a Byte type code for the module at addr. In the tests, address 1 reads 3 while a
    ''' Form1 that found a module is still open, and 0 once that form has exited.
    ''' </summary>
    Public Declare Function NmcGetModType Lib "nmclib04.dll" (ByVal addr As Byte) As Byte
    Public Declare Function NmcNoOp Lib "nmclib04.dll" (ByVal addr As Byte) As Boolean
    Public Declare Function NmcGetStat Lib "nmclib04.dll" (ByVal addr As Byte) As Byte
    Public Declare Function NmcReadStatus Lib "nmclib04.dll" (ByVal addr As Byte, ByVal statusitems As Byte) As Boolean
    ''' <summary>
    ''' Ends the session begun by NmcInit. ExitShutsTheNetworkDownOnlyAfterInitializeFoundAModule
    ''' checks that module types read 0 afterwards.
    ''' </summary>
    Public Declare Sub NmcShutdown Lib "nmclib04.dll" ()

    'PIC-STEP calls
    Public Declare Function StepSetParam Lib "nmclib04.dll" (ByVal addr As Byte, ByVal param1 As Byte, ByVal param2 As Byte, ByVal param3 As Byte, ByVal param4 As Byte, ByVal param5 As Byte) As Boolean
    ''' <summary>
    ''' Every Step call declared here takes the module address as its first argument. All of them
    ''' return Boolean except StepGetPos.
    ''' </summary>
    Public Declare Function StepSetOutputs Lib "nmclib04.dll" (ByVal addr As Byte, ByVal outbyte As Byte) As Boolean
    Public Declare Function StepStopMotor Lib "nmclib04.dll" (ByVal addr As Byte, ByVal mode As Byte) As Boolean
    Public Declare Function StepResetPos Lib "nmclib04.dll" (ByVal addr As Byte) As Boolean
    Public Declare Function StepLoadTraj Lib "nmclib04.dll" (ByVal addr As Byte, ByVal mode As Byte, ByVal pos As Integer, ByVal speed As Byte, ByVal acc As Byte, ByVal raw_speed As Single) As Boolean
    ''' <summary>
    ''' Returns the position as a 32-bit Integer. Form1's Read button reports it as "Motor position
    ''' = 800" after the Move sequence.
    ''' </summary>
    Public Declare Function StepGetPos Lib "nmclib04.dll" (ByVal addr As Byte) As Integer

End Module
