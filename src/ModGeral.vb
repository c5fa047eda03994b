' Holds program-wide shared state as public module fields that every other module and form can
' read and change without passing parameters. The fields cover the user, serial port and device
' identity, communication buffers, counters and flags, and report strings. The _R1 and _R2 groups
' hold parallel sets of trim and calibration results. Nothing here enforces an order of use, so
' code that reads a field depends on another routine having set it first.
Option Explicit On
Module ModGeral
    ''' <summary>
    ''' Starts as True rather than False.
    ''' </summary>
    Public bLogin As Boolean = True
    Public sUser As String = ""
    Public sSerialPort As String = "COM1"

    ''' <summary>
    ''' An upper bound of 3 gives four elements, indexes 0 to 3, each Nothing until assigned.
    ''' </summary>
    Public sDeviceId(3) As String
    Public sManufacturer As String = ""
    Public sDeviceType As String = ""

    ''' <summary>
    ''' An upper bound of 31 gives 32 elements, all zero by default.
    ''' </summary>
    Public OnBits(31) As Long
    Public bStatusDataSheet As Boolean = False
    Public bOpenPort As Boolean

    Public iDevAddress As Integer
    Public sNumSerial As String
    Public iByteCount As Integer

    ''' <summary>
    ''' Declared without New, so it is Nothing until a routine creates the semaphore. Calling
    ''' WaitOne or Release before then throws a NullReferenceException.
    ''' </summary>
    Public smpSlotTime As System.Threading.Semaphore
    Public iChannel As Integer
    Public bCommand_0 As Boolean
    Public bPreamble As Boolean
    Public sBufferRx As String
    Public sCmd As String
    Public iCntBytes As Integer
    Public sDataHartCmd As String
    Public vValueFloat As VariantType
    Public bStatusCalib As Boolean
    Public bFlagProgress As Boolean
    Public iDelay As Integer
    Public iNumPreambules As Integer
    Public bStatusComm As Boolean
    Public bCurrentFixed As Boolean

    Public iByteCountRX As Integer
    Public iCounterByteRX As Integer = 0
    Public sData_R As String

    Public sUser_R As String = ""
    Public sModel_R As String = "RI"
    Public sSerialNumber_R As String = ""
    Public sModelMultimetro_R As String
    Public sStatusDataSheet_R As String = "DataSheet não configurado"
    ''' <summary>
    ''' Every trim and calibration point in both groups starts with the same placeholder text and an
    ''' empty status string, so a fresh session shows all points as not yet checked.
    ''' </summary>
    Public sTrim4mA_R1 As String = "Não Verificado"
    Public sTrim20mA_R1 As String = "Não Verificado"
    Public sStatusTrim4mA_R1 As String = ""
    Public sStatusTrim20mA_R1 As String = ""
    Public sCalib0P_R1 As String = "Não Verificado"
    Public sCalib25P_R1 As String = "Não Verificado"
    Public sCalib50P_R1 As String = "Não Verificado"
    Public sCalib75P_R1 As String = "Não Verificado"
    Public sCalib100P_R1 As String = "Não Verificado"
    Public sStatusCalib0P_R1 As String = ""
    Public sStatusCalib25P_R1 As String = ""
    Public sStatusCalib50P_R1 As String = ""
    Public sStatusCalib75P_R1 As String = ""
    Public sStatusCalib100P_R1 As String = ""
    Public sTrim4mA_R2 As String = "Não Verificado"
    Public sTrim20mA_R2 As String = "Não Verificado"
    Public sStatusTrim4mA_R2 As String = ""
    Public sStatusTrim20mA_R2 As String = ""
    Public sCalib0P_R2 As String = "Não Verificado"
    Public sCalib25P_R2 As String = "Não Verificado"
    Public sCalib50P_R2 As String = "Não Verificado"
    Public sCalib75P_R2 As String = "Não Verificado"
    Public sCalib100P_R2 As String = "Não Verificado"
    Public sStatusCalib0P_R2 As String = ""
    Public sStatusCalib25P_R2 As String = ""
    Public sStatusCalib50P_R2 As String = ""
    Public sStatusCalib75P_R2 As String = ""
    Public sStatusCalib100P_R2 As String = ""
    Public sLastDataAfericao_R As String
    Public sTemp_R As String = ""
    ''' <summary>
    ''' Stored as the string "0.1". Comparing it with a measured error means converting it to a
    ''' number, and that conversion depends on the decimal separator of the culture in use.
    ''' </summary>
    Public sMaxError As String = "0.1"

End Module
