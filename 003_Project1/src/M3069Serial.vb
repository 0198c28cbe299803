Imports System.Runtime.InteropServices

''' <summary>
''' Entry points of M3069Serial.dll. Every call takes the adapter handle hDev and returns an
''' Integer status. The pData and pWrite parameters marked AsAny accept any array type, while read
''' buffers are typed arrays the caller allocates. ATF_EE93Read is declared twice, with Byte() and
''' Short() buffers, so the buffer type picks the overload. ATF_SPIWriteRead also takes a Byte()
''' pWrite, since Mono passes no array as AsAny.
''' </summary>
Public Module M3069Serial
    ''' <summary>
    ''' The values 1 and 2 occupy separate bits, so the two constants can be combined with Or into
    ''' one Integer without overlapping.
    ''' </summary>
    Public Const ATF_I2C_START As Integer = 1
    Public Const ATF_I2C_STOP As Integer = 2
    ''' <summary>
    ''' Declared As Byte so it can be passed to the SlaveAddr parameters, which are Byte, with no
    ''' narrowing conversion.
    ''' </summary>
    Public Const ATF_I2C_EEPROM As Byte = &HA0

    ''' <summary>
    ''' The underlying type is Integer, so a status returned by the declared functions can be
    ''' converted to this enum and compared. Only two codes are named, so other negative returns
    ''' match no member.
    ''' </summary>
    Public Enum I2C_STATUS
        ''' <summary>
        ''' These numbers must stay equal to the codes the DLL returns. Changing them would stop
        ''' status comparisons from matching.
        ''' </summary>
        TW_I2CS_NACK = -510
        TW_I2CS_TIMEOUT = -511
    End Enum

    ' ATF_SerialAttach - Attach the low level USB driver
    Declare Function ATF_SerialAttach Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer _
        ) As Integer

    ' ATF_SerialDetach - Detach the low level USB driver
    Declare Function ATF_SerialDetach Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer _
        ) As Integer

    ' ATF_I2CSetPort - Set I2C port mask (DDR: 0=Input, 1=Output)
    Declare Function ATF_I2CSetPort Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Port As Integer, _
        ByVal SclBit As Integer, _
        ByVal SdaBit As Integer, _
        ByVal DDR As Byte _
        ) As Integer

    ' ATF_I2CSetWait - Set wait time (usec)
    Declare Function ATF_I2CSetWait Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Wait As Byte _
        ) As Integer

    ' ATF_I2CWrite - Write I2C device
    Declare Function ATF_I2CWrite Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal SlaveAddr As Byte, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pData As System.Object, _
        ByRef pnWrite As Integer, _
        ByVal Condition As Integer _
        ) As Integer

    ' ATF_I2CRead - Read I2C device
    Declare Function ATF_I2CRead Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal SlaveAddr As Byte, _
        ByVal pData() As Byte, _
        ByRef pnRead As Integer, _
        ByVal Condition As Integer _
        ) As Integer

    ' ATF_EE24Write - Write EEPROM through I2C bus
    Declare Function ATF_EE24Write Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal SlaveAddr As Byte, _
        ByVal Addr As Integer, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pData As System.Object, _
        ByRef pnWrite As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE24Read - Read EEPROM through I2C bus
    Declare Function ATF_EE24Read Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal SlaveAddr As Byte, _
        ByVal Addr As Integer, _
        ByVal pData() As Byte, _
        ByRef pnRead As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_SPISetPort - Set SPI port mask
    Declare Function ATF_SPISetPort Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Port As Integer, _
        ByVal CLKBit As Integer, _
        ByVal DOBit As Integer, _
        ByVal DIBit As Integer, _
        ByVal CSPort As Integer, _
        ByVal CSBits As Byte _
        ) As Integer

    ' ATF_SPISetWait - Set SPI wait time (usec)
    Declare Function ATF_SPISetWait Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Wait As Short _
        ) As Integer

    ' ATF_SPIWriteRead - API for SPI W/R commands
    Declare Function ATF_SPIWriteRead Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pWrite As System.Object, _
        ByVal nWriteBits As Integer, _
        ByVal pRead() As Byte, _
        ByVal nReadBits As Integer, _
        ByVal Mode As Byte _
        ) As Integer

    ' ATF_SPIWriteRead - API for SPI W/R commands, with a Byte() to write
    Declare Function ATF_SPIWriteRead Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal pWrite() As Byte, _
        ByVal nWriteBits As Integer, _
        ByVal pRead() As Byte, _
        ByVal nReadBits As Integer, _
        ByVal Mode As Byte _
        ) As Integer

    ' ATF_SPIWrite - API for SPI Write commands
    Declare Function ATF_SPIWrite Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pWrite As System.Object, _
        ByVal nWriteBits As Integer, _
        ByVal Mode As Byte _
        ) As Integer

    ' ATF_SPIRead - API for SPI Read commands
    Declare Function ATF_SPIRead Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal pRead() As Byte, _
        ByVal nReadBits As Integer, _
        ByVal Mode As Byte _
       ) As Integer

    ' ATF_EE25ReadStatus - Read EEPROM status through SPI bus
    Declare Function ATF_EE25ReadStatus Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByRef pStatus As Byte _
        ) As Integer

    ' ATF_EE25WriteStatus - Write EEPROM status through SPI bus
    Declare Function ATF_EE25WriteStatus Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Status As Byte _
        ) As Integer

    ' ATF_EE25Write - Write EEPROM through SPI bus
    Declare Function ATF_EE25Write Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Addr As Integer, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pData As System.Object, _
        ByVal nWrite As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE25Read - Read EEPROM through SPI bus
    Declare Function ATF_EE25Read Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Addr As Integer, _
        ByVal pData() As Byte, _
        ByVal nRead As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93WriteEnable - Set WriteEnable/WriteDisable for EEPROM through SPI
    Declare Function ATF_EE93WriteEnable Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal flgEnable As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93EraseAll - Erase all the EEPROM value
    Declare Function ATF_EE93EraseAll Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93WriteAll - Fill the EEPROM value with "Data"
    Declare Function ATF_EE93WriteAll Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Data As Short, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93Write - Write EEPROM through bit bang
    Declare Function ATF_EE93Write Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Addr As Integer, _
           <MarshalAs(UnmanagedType.AsAny)> ByVal pData As System.Object, _
        ByVal nDataWords As Short, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93Read - Read EEPROM through bit bang
    Declare Function ATF_EE93Read Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Addr As Integer, _
        ByVal pData() As Byte, _
        ByVal nDataWords As Short, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93Read - Read EEPROM through bit bang
    Declare Function ATF_EE93Read Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByVal Addr As Integer, _
        ByVal pData() As Short, _
        ByVal nDataWords As Short, _
        ByVal nAddrBits As Integer _
        ) As Integer

    ' ATF_EE93IsReady - Check whether the EEPROM is ready
    Declare Function ATF_EE93IsReady Lib "M3069Serial.dll" ( _
        ByVal hDev As Integer, _
        ByRef pflgReady As Integer _
        ) As Integer
End Module
