' Declares the constants, status codes, marshaled structures and Declare entry points the program
' uses to call the native USBM3069.DLL library, plus two entries that go straight into FTD2XX.DLL.
' USBM_OpenA and USBM_OpenByPI write a handle into a ByRef phDev, and most other declarations take
' an Integer hDev as their first argument and return an Integer that lines up with M3069_STATUS. A
' few managed wrappers sit between caller and DLL. Two list functions turn the caller's string
' array into a null-filled character buffer and split the result back out. Two helpers convert
' between 16-bit values held in signed Shorts and their unsigned Integer form, which the many
' Short parameters and outputs need.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Public Module USBM3069
    '=====================================================
    '
    '----- USBM3069 Dynamic Link Library external definitions -----
    '
    '=====================================================

    '----- Interface type -----
    Public Const USBM_IF_USB As Integer = &H80000000
    Public Const USBM_IF_LAN As Integer = &H40000000
    Public Const USBM_IF_ANY As Integer = &HFF000000

    '----- ID -----
    Public Const USBM_LIST_UPDATE As Integer = 1

    '----- Information -----
    Public Const TW_ATF_STATUS As Integer = &HFFFFFE00
    Public Const TW_USER_STATUS As Integer = &HFFFFFF00

    '----- Communication status -----
    Public Const USBM_STS_TIMEOUT As Short = &H1
    Public Const USBM_STS_ILLEGAL_ACCESS As Short = &H2

    '----- Port number -----
    Public Const USBM_POUT As Integer = (&HFFFFFFFF)
    ' Input port
    Public Const USBM_P1 As Integer = (&HFFFFD0)
    Public Const USBM_P2 As Integer = (&HFFFFD1)
    Public Const USBM_P4 As Integer = (&HFFFFD3)
    Public Const USBM_P5 As Integer = (&HFFFFD4)
    Public Const USBM_PA As Integer = (&HFFFFD9)
    ' Output port
    Public Const USBM_DA0 As Integer = (&HFFFF9C)
    Public Const USBM_DA1 As Integer = (&HFFFF9D)
    ' Memory space address
    Public Const USBM_AREA0_TOP As Integer = (&H100000)
    Public Const USBM_AREA2_TOP As Integer = (&H400000)
    Public Const USBM_AREA3_TOP As Integer = (&H600000)
    Public Const USBM_AREA5_TOP As Integer = (&HA00000)
    Public Const USBM_USER_AREA As Integer = (&HFFBF20)
    ' Extended output port address
    Public Const USBM_PC0_ADDR As Integer = (&HFFFFD8)
    Public Const USBM_PC1_ADDR As Integer = (&HFFFFD8)
    Public Const USBM_PC2_ADDR As Integer = (&HFFFFD7)
    Public Const USBM_PC3_ADDR As Integer = (&HFFFFD7)
    ' Extended output port bit
    Public Const USBM_PC0_BIT As Short = (&H10S)
    Public Const USBM_PC1_BIT As Short = (&H20S)
    Public Const USBM_PC2_BIT As Short = (&H2S)
    Public Const USBM_PC3_BIT As Short = (&H4S)

    '----- Timer clock -----
    Public Const USBM_TCLK25000 As Short = 0
    Public Const USBM_TCLK12500 As Short = 1
    Public Const USBM_TCLK6250 As Short = 2
    Public Const USBM_TCLK3125 As Short = 3
    Public Const USBM_TCLKA As Short = 4
    Public Const USBM_TCLKB As Short = 5
    Public Const USBM_TCLK390 As Short = 6
    Public Const USBM_TCLK3 As Short = 7
    Public Const USBM_TCLKUP As Short = 8
    Public Const USBM_TCLKDOWN As Short = 9
    Public Const USBM_TCLKBOTH As Short = 10

    '----- Communication baud rate -----
    ' Data length
    Public Const USBM_SCI_DATA8 As Short = 0
    Public Const USBM_SCI_DATA7 As Short = &H40S
    ' Parities
    Public Const USBM_SCI_NOPARITY As Short = 0
    Public Const USBM_SCI_EVEN As Short = &H20S
    Public Const USBM_SCI_ODD As Short = &H30S
    ' Stop bit
    Public Const USBM_SCI_STOP1 As Short = 0
    Public Const USBM_SCI_STOP2 As Short = &H8S
    ' Comm port communication baudrate
    Public Const USBM_SCI_BAUD300 As Short = &H2A2S
    Public Const USBM_SCI_BAUD600 As Short = &H250S
    Public Const USBM_SCI_BAUD1200 As Short = &H1A2S
    Public Const USBM_SCI_BAUD2400 As Short = &H150S
    Public Const USBM_SCI_BAUD4800 As Short = &HA2S
    Public Const USBM_SCI_BAUD9600 As Short = &H50S
    Public Const USBM_SCI_BAUD14400 As Short = &H35S
    Public Const USBM_SCI_BAUD19200 As Short = &H28S
    Public Const USBM_SCI_BAUD38400 As Short = &H13S

    '----- Bus state settings -----
    Public Const USBM_AREA0 As Short = (&H1S)
    Public Const USBM_AREA2 As Short = (&H4S)
    Public Const USBM_AREA3 As Short = (&H8S)
    Public Const USBM_AREA5 As Short = (&H10S)

    '----- Output control -----
    Public Const USBM_PC0 As Short = (&H10S)
    Public Const USBM_PC1 As Short = (&H20S)
    Public Const USBM_PC2 As Short = (&H2S)
    Public Const USBM_PC3 As Short = (&H4S)
    ''' <summary>
    ''' &amp;HFFFFS is a Short with all 16 bits set, i.e. -1. As the default TrigPC of
    ''' USBM_TimerStartA and USBM_TimerStop it widens to Integer -1, with all 32 bits set.
    ''' </summary>
    Public Const USBM_PC_ALL As Short = (&HFFFFS)

    '----- Communication buffer purge -----
    Public Const FT_PURGE_RX As Short = &H1
    Public Const FT_PURGE_TX As Short = &H2

    Public Const USBM_PURGE_RX As Short = FT_PURGE_RX
    Public Const USBM_PURGE_TX As Short = FT_PURGE_TX

    '----- Capture trigger -----
    Public Const USBM_CAPT_RISE As Short = &H4S
    Public Const USBM_CAPT_FALL As Short = &H5S
    Public Const USBM_CAPT_BOTH As Short = &H7S

    '----- FTD2XX.DLL status -----
    Public Enum USBM_FTD2XX_STATUS
        FT_OK = 0
        FT_INVALID_HANDLE = 1
        FT_DEVICE_NOT_FOUND = 2
        FT_DEVICE_NOT_OPENED = 3
        FT_IO_ERROR = 4
        FT_INSUFFICIENT_RESOURCES = 5
        FT_INVALID_PARAMETER = 6
        FT_INVALID_BAUD_RATE = 7
        FT_DEVICE_NOT_OPENED_FOR_ERASE = 8
        FT_DEVICE_NOT_OPENED_FOR_WRITE = 9
        FT_FAILED_TO_WRITE_DEVICE = 10
        FT_EEPROM_READ_FAILED = 11
        FT_EEPROM_WRITE_FAILED = 12
        FT_EEPROM_ERASE_FAILED = 13
        FT_EEPROM_NOT_PRESENT = 14
        FT_EEPROM_NOT_PROGRAMMED = 15
        FT_INVALID_ARGS = 16
        FT_NOT_SUPPORTED = 17
        FT_OTHER_ERROR = 18
    End Enum

    '----- Function return values -----
    Public Enum M3069_STATUS
        '----- FTD2XX.DLL status (based on definitions of FTD2XX.DLL) -----
        TW_OK = USBM_FTD2XX_STATUS.FT_OK
        TW_INVALID_HANDLE = USBM_FTD2XX_STATUS.FT_INVALID_HANDLE
        TW_DEVICE_NOT_FOUND = USBM_FTD2XX_STATUS.FT_DEVICE_NOT_FOUND
        TW_DEVICE_NOT_OPENED = USBM_FTD2XX_STATUS.FT_DEVICE_NOT_OPENED
        TW_IO_ERROR = USBM_FTD2XX_STATUS.FT_IO_ERROR
        TW_INSUFFICIENT_RESOURCES = USBM_FTD2XX_STATUS.FT_INSUFFICIENT_RESOURCES
        TW_INVALID_PARAMETER = USBM_FTD2XX_STATUS.FT_INVALID_PARAMETER
        TW_INVALID_BAUD_RATE = USBM_FTD2XX_STATUS.FT_INVALID_BAUD_RATE
        TW_DEVICE_NOT_OPENED_FOR_ERASE = USBM_FTD2XX_STATUS.FT_DEVICE_NOT_OPENED_FOR_ERASE
        TW_DEVICE_NOT_OPENED_FOR_WRITE = USBM_FTD2XX_STATUS.FT_DEVICE_NOT_OPENED_FOR_WRITE
        TW_FAILED_TO_WRITE_DEVICE = USBM_FTD2XX_STATUS.FT_FAILED_TO_WRITE_DEVICE
        TW_EEPROM_READ_FAILED = USBM_FTD2XX_STATUS.FT_EEPROM_READ_FAILED
        TW_EEPROM_WRITE_FAILED = USBM_FTD2XX_STATUS.FT_EEPROM_WRITE_FAILED
        TW_EEPROM_ERASE_FAILED = USBM_FTD2XX_STATUS.FT_EEPROM_ERASE_FAILED
        TW_EEPROM_NOT_PRESENT = USBM_FTD2XX_STATUS.FT_EEPROM_NOT_PRESENT
        TW_EEPROM_NOT_PROGRAMMED = USBM_FTD2XX_STATUS.FT_EEPROM_NOT_PROGRAMMED
        TW_INVALID_ARGS = USBM_FTD2XX_STATUS.FT_INVALID_ARGS
        TW_NOT_SUPPORTED = USBM_FTD2XX_STATUS.FT_NOT_SUPPORTED
        TW_OTHER_ERROR = USBM_FTD2XX_STATUS.FT_OTHER_ERROR
        '----- Extended status (negative values) -----
        TW_TIMEOUT = &HFFFF0001
        TW_FILE_ERROR = &HFFFF0002
        TW_MEMORY_ERROR = &HFFFF0003
        TW_DATA_NOT_FOUND = &HFFFF0004
        TW_SOCKET_ERROR = &HFFFF0005
        TW_ACCESS_DENIED = &HFFFF0006
    End Enum

    '----- Product information -----
    Public Structure UUID
        Public Data1 As Integer
        Public Data2 As Short
        Public Data3 As Short
        <MarshalAs(UnmanagedType.ByValArray, sizeConst:=8)> Public Data4() As Byte
    End Structure

    ''' <summary>
    ''' With Pack 4 and the default ANSI character set the fields total 128 bytes: 2 + 2 + 16 for
    ''' the header and UUID, 4 for Number, 32 + 32 for the strings and 40 reserved. USBM_ReadPI
    ''' fills one through its ByRef argument.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=4)> Public Structure USBM_PRODUCT_INFO
        Public Empty As Short
        Public wRsv As Short
        Public ID As UUID
        Public Number As Integer
        ''' <summary>
        ''' ByValTStr keeps the terminating null inside the 32-character field, so at most 31
        ''' characters come back.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=32)> Public Description As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=32)> Public Manufacture As String
        <MarshalAs(UnmanagedType.ByValArray, sizeConst:=40)> Public Reserve() As Byte
    End Structure
    '----- Information structure for ATF file -----
    <StructLayout(LayoutKind.Sequential, Pack:=4)> Public Structure USBM_ATF_INFO
        ''' <summary>
        ''' Members of a Structure declared with Dim are Public, so these fields are as reachable as
        ''' the ones marked Public; USBM_ATFGetInfo fills the whole record.
        ''' </summary>
        Dim FormatVer As Integer
        Dim FirmwareVer As Integer
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=32)> Public Description As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=32)> Public Manufacture As String
        Dim ProgramVer As Integer
        Dim AddressTop As Integer
        Dim AddressBottom As Integer
        Dim CommandAddress As Integer
        ''' <summary>
        ''' The two Shorts pack into one 4-byte slot, which keeps MainAddress on a 4-byte boundary;
        ''' the structure adds up to 96 bytes.
        ''' </summary>
        Dim EncryptMode As Short
        Dim wRsv As Short
        Dim MainAddress As Integer
    End Structure

    '--------------------------------------------------------
    '----- USBM3069.DLL function declaration -----
    '--------------------------------------------------------
    ' Convert 32-bit integer data to 16-bit data (with sign)
    Public Function USBM_ToUINT16(ByVal data As Integer) As Short
        If data < 0 Then
            USBM_ToUINT16 = 0
        ElseIf data <= &H7FFF Then
            ' Option Strict Off lets each Integer result narrow to Short implicitly; every branch
            ' keeps the value within -32768 to 32767, so the narrowing cannot overflow.
            USBM_ToUINT16 = data
        ElseIf data <= &HFFFF Then
            USBM_ToUINT16 = data - &H10000
        Else
            USBM_ToUINT16 = -1
        End If
    End Function

    ' Convert 16-bit integer data to 32-bit data (without sign)
    Public Function USBM_ToINT32(ByVal data As Short) As Integer
        USBM_ToINT32 = data
        USBM_ToINT32 = USBM_ToINT32 And &HFFFF
    End Function

    ''' <summary>
    ''' A ByVal String in a Declare is marshaled as an ANSI buffer whose contents are copied back
    ''' after the call, which is what lets the wrapper below read serial numbers out of s.
    ''' </summary>
    Public Declare Function USBM_ListDevicesX Lib "USBM3069.DLL" Alias "USBM_ListDevices" (ByVal pSerial As String, ByVal nSerial As Integer) As Integer
    ''' <summary>
    ''' The caller's array sets the capacity: n slots of nine null characters go to the DLL, and its
    ''' return value is both this function's result and the number of entries copied back. With a
    ''' three-element array the buffer has 27 characters, and a return of 2 fills pSerial(0) and
    ''' pSerial(1) while pSerial(2) keeps its old value. A negative return skips the loop and is
    ''' passed through, and an empty array gives n = 0 and an empty buffer.
    ''' </summary>
    Public Function USBM_ListDevices(ByRef pSerial() As String) As Integer
        Dim s As String
        Dim i As Integer
        Dim n As Integer
        n = UBound(pSerial) + 1
        s = New String(vbNullChar, 9 * n)
        USBM_ListDevices = USBM_ListDevicesX(s, n)
        For i = 0 To USBM_ListDevices - 1
            ' Entry i is its own 9-character slot at offset i * 9, less the slot's null padding.
            pSerial(i) = s.Substring(i * 9, 9).TrimEnd(vbNullChar)
        Next
    End Function

    Public Declare Function USBM_ListDevicesByIDX Lib "USBM3069.DLL" Alias "USBM_ListDevicesByID" (ByVal VID As Short, ByVal PID As Short, ByVal pSerial As String, ByVal nSerial As Integer) As Integer
    ''' <summary>
    ''' Works like USBM_ListDevices with VID and PID passed first; since both are Shorts, IDs above
    ''' 32767 must go through USBM_ToUINT16.
    ''' </summary>
    Public Function USBM_ListDevicesByID(ByVal VID As Short, ByVal PID As Short, ByRef pSerial() As String) As Integer
        Dim s As String
        Dim i As Integer
        Dim n As Integer
        n = UBound(pSerial) + 1
        s = New String(vbNullChar, 9 * n)
        USBM_ListDevicesByID = USBM_ListDevicesByIDX(VID, PID, s, n)
        For i = 0 To USBM_ListDevicesByID - 1
            pSerial(i) = s.Substring(i * 9, 9).TrimEnd(vbNullChar)
        Next
    End Function

    ''' <summary>
    ''' Unlike USBM_Open, this passes the string together with a separate length argument nUA.
    ''' </summary>
    Public Declare Function USBM_OpenByUA Lib "USBM3069.DLL" (ByVal pUA As String, ByVal nUA As Integer) As Integer

    ''' <summary>
    ''' LPStr passes pSerial in one way only, so Nothing reaches the driver as a null pointer.
    ''' USBM_Open takes it ByRef, as callers that pass a variable by reference expect.
    ''' </summary>
    Public Declare Function USBM_OpenX Lib "USBM3069.DLL" Alias "USBM_Open" (<MarshalAs(UnmanagedType.LPStr)> ByVal pSerial As String) As Integer
    ''' <summary>
    ''' The DLL's Integer result passes straight through to the caller.
    ''' </summary>
    Public Function USBM_Open(Optional ByRef pSerial As String = vbNullString) As Integer
        USBM_Open = USBM_OpenX(pSerial)
    End Function
    ''' <summary>
    ''' Leaving out pSerial passes Nothing, which a ByVal String marshals as a null pointer.
    ''' </summary>
    Public Declare Function USBM_OpenByID Lib "USBM3069.DLL" (ByVal VID As Short, ByVal PID As Short, Optional ByVal pSerial As String = vbNullString) As Integer
    Public Declare Function USBM_Close Lib "USBM3069.DLL" (ByVal hDev As Integer) As Integer

    Public Declare Function USBM_Initialize Lib "USBM3069.DLL" (ByVal hDev As Integer) As Integer
    Public Declare Function USBM_AddressEnable Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal nBits As Integer) As Integer
    Public Declare Function USBM_CSEnable Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Area As Integer) As Integer
    Public Declare Function USBM_BusSetWait Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Area As Integer, ByVal Wait As Byte) As Integer
    ''' <summary>
    ''' ByRef Byte and Short let the DLL write the read value into the caller's variable; a 16-bit
    ''' reading above 32767 arrives negative, and USBM_ToINT32 recovers the unsigned value.
    ''' </summary>
    Public Declare Function USBM_PortRead8 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByRef pData As Byte) As Integer
    Public Declare Function USBM_PortWrite8 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal Data As Byte) As Integer
    Public Declare Function USBM_PortRead16 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByRef pData As Short) As Integer
    Public Declare Function USBM_PortWrite16 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal Data As Short) As Integer

    ''' <summary>
    ''' The three overloads bind one export to Byte, Short or Integer arrays. A blittable array
    ''' passes as a pointer to its first element, so the element type decides how many bytes each
    ''' element takes in the memory the DLL reads. Inc and Dma both default to 1.
    ''' </summary>
    Public Declare Function USBM_PortBWrite Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Byte, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer
    Public Declare Function USBM_PortBWrite Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Short, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer
    Public Declare Function USBM_PortBWrite Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Integer, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer
    ''' <summary>
    ''' In the read overloads the array is pinned for the call, so values the DLL writes show up in
    ''' the caller's array even though it is passed ByVal.
    ''' </summary>
    Public Declare Function USBM_PortBRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Byte, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer
    Public Declare Function USBM_PortBRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Short, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer
    Public Declare Function USBM_PortBRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Integer, ByVal nData As Integer, Optional ByVal Inc As Integer = 1, Optional ByVal Dma As Byte = 1) As Integer

    Public Declare Function USBM_PortSetDir Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal Bits As Byte) As Integer
    ''' <summary>
    ''' These copy calls take no managed buffer, only source and destination port numbers and, for
    ''' the block form, a count and two increments.
    ''' </summary>
    Public Declare Function USBM_PortBCopy Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal SrcPort As Integer, ByVal DstPort As Integer, ByVal nData As Integer, ByVal SrcInc As Integer, ByVal DstInc As Integer) As Integer
    Public Declare Function USBM_PortCopy8 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal SrcPort As Integer, ByVal DstPort As Integer) As Integer
    Public Declare Function USBM_PortCopy16 Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal SrcPort As Integer, ByVal DstPort As Integer) As Integer

    Public Declare Function USBM_TimerEnable Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte, ByVal MDF As Integer) As Integer
    Public Declare Function USBM_TimerSetLevel Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    ''' <summary>
    ''' High, Low and Cnt are Shorts, so 16-bit values above 32767 have to be passed in the negative
    ''' form USBM_ToUINT16 produces.
    ''' </summary>
    Public Declare Function USBM_TimerSetPulse Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal High As Short, ByVal Low As Short) As Integer
    Public Declare Function USBM_TimerSetClk Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_TimerSetCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cnt As Short) As Integer
    Public Declare Function USBM_TimerStart Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_TimerReadCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByRef pCnt As Short) As Integer
    Public Declare Function USBM_TimerSetCmp Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CmpA As Short, ByVal CmpB As Short) As Integer
    Public Declare Function USBM_TimerSetCmpOut Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CmpReg As Integer, ByVal Port As Integer, ByVal Data As Byte) As Integer
    Public Declare Function USBM_TimerSetCmpClr Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer

    ''' <summary>
    ''' Scan defaults to False, which Option Strict Off turns into the Integer 0; pData is filled in
    ''' place like the other ByVal arrays.
    ''' </summary>
    Public Declare Function USBM_ADRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal pData() As Short, ByVal CH As Integer, Optional ByVal Scan As Integer = False) As Integer
    Public Declare Function USBM_ADSetCycle Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Cmp As Byte, Optional ByVal CLK As Integer = 3) As Integer
    Public Declare Function USBM_ADBRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal pData() As Short, ByVal nData As Integer, ByVal CH As Integer, ByRef pnRead As Integer) As Integer

    Public Declare Function USBM_SCISetMode Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, Optional ByVal Mode As Integer = 0, Optional ByVal Baud As Integer = USBM_SCI_BAUD9600) As Integer
    ''' <summary>
    ''' pStatus and pnReceive are written back through ByRef, alongside the returned Integer.
    ''' </summary>
    Public Declare Function USBM_SCIReadStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByRef pStatus As Byte, ByRef pnReceive As Integer) As Integer
    Public Declare Function USBM_SCIRead Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal pData() As Byte, ByVal nData As Integer, ByRef pnRead As Integer) As Integer
    Public Declare Function USBM_SCIWrite Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal pData() As Byte, ByVal nData As Integer) As Integer
    Public Declare Function USBM_SCISetTimeout Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Millisec As Integer) As Integer

    Public Declare Function USBM_PCSetCmp Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cmp As Integer) As Integer
    Public Declare Function USBM_PCSetCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cnt As Integer) As Integer
    ''' <summary>
    ''' pCnt is an Integer array rather than a ByRef Integer as in USBM_TimerReadCnt, so the DLL
    ''' writes into the caller's array elements.
    ''' </summary>
    Public Declare Function USBM_PCReadCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal pCnt() As Integer) As Integer
    Public Declare Function USBM_PCSetControl Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_PCSetCondBit Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Port As Integer, ByVal Mask As Byte) As Integer
    Public Declare Function USBM_PCSetCmpOut Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Port As Integer, ByVal Data As Byte) As Integer
    Public Declare Function USBM_PCStart Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer

    Public Declare Function USBM_TCPYStart Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_TCPYSetParm Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal SrcPort As Integer, ByVal DstPort As Integer, _
        ByVal nCopy As Integer, ByVal SrcInc As Integer, ByVal DstInc As Integer, ByVal lLoop As Integer) As Integer
    Public Declare Function USBM_TCPYSetCmp Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cmp As Byte) As Integer
    Public Declare Function USBM_TCPYSetClk Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal CLK As Integer) As Integer
    Public Declare Function USBM_TCPYSetCycle Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cmp As Byte, Optional ByVal CLK As Integer = 3) As Integer


    '----- FTD2XX.DLL function declaration -----
    '--- Access function ---
    Public Declare Function USBM_Write Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Byte, ByVal nData As Integer, ByRef pWritten As Integer) As Integer
    Public Declare Function USBM_Write Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Short, ByVal nData As Integer, ByRef pWritten As Integer) As Integer
    Public Declare Function USBM_Write Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Integer, ByVal nData As Integer, ByRef pWritten As Integer) As Integer
    Public Declare Function USBM_Read Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Byte, ByVal nData As Integer, ByRef pRead As Integer) As Integer
    Public Declare Function USBM_Read Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Short, ByVal nData As Integer, ByRef pRead As Integer) As Integer
    Public Declare Function USBM_Read Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Data() As Integer, ByVal nData As Integer, ByRef pRead As Integer) As Integer
    Public Declare Function USBM_ReadStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pStat As Integer) As Integer
    Public Declare Function USBM_ReadVersion Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pVer As Integer) As Integer
    '--- Interruption of processing ---
    Public Declare Function USBM_Abort Lib "USBM3069.DLL" (ByVal hDev As Integer) As Integer


    ''' <summary>
    ''' TrigPC defaults to USBM_PC_ALL (-1), Repeat to 0 and Cmp to 1; USBM_TimerStop below uses the
    ''' same defaults.
    ''' </summary>
    Public Declare Function USBM_TimerStartA Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte, Optional ByVal TrigPC As Integer = USBM_PC_ALL, Optional ByVal Repeat As Integer = 0, _
        Optional ByVal Cmp As Integer = 1) As Integer

    Public Declare Function USBM_TimerStop Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte, Optional ByVal TrigPC As Integer = USBM_PC_ALL, Optional ByVal Repeat As Integer = 0, _
        Optional ByVal Cmp As Integer = 1) As Integer
    Public Declare Function USBM_DASetCycle Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Cmp As Integer, ByVal CLK As Integer) As Integer
    Public Declare Function USBM_DASetParm Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal SrcPort As Integer, ByVal nData As Integer, ByVal lLoop As Integer) As Integer
    Public Declare Function USBM_DAReadStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByRef pnData As Integer) As Integer
    Public Declare Function USBM_DAStart Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_DAStop Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    ''' <summary>
    ''' Mask defaults to &amp;HFFS, a Short 255 that narrows to a Byte with all eight bits set;
    ''' Start defaults to 0.
    ''' </summary>
    Public Declare Function USBM_TCPYSetPatternCtrl Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal SrcPort As Integer, ByVal DstPort As Integer, ByVal nCopy As Integer, ByVal nSrc As Integer, ByVal SrcInc As Integer, Optional ByVal Start As Integer = 0, Optional ByVal Mask As Byte = &HFFS) As Integer
    Public Declare Function USBM_TCPYSetTrig Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal StartPC As Integer, ByVal StopPC As Integer, ByVal flgRepeat As Integer) As Integer
    Public Declare Function USBM_TCPYReadStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByRef pnCopy As Integer, ByRef pSrcPos As Integer) As Integer
    ''' <summary>
    ''' The capture edge constants are Shorts and narrow to Byte here.
    ''' </summary>
    Public Declare Function USBM_TimerSetCapture Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, Optional ByVal EdgeA As Byte = USBM_CAPT_RISE, Optional ByVal EdgeB As Byte = USBM_CAPT_RISE) As Integer
    Public Declare Function USBM_TimerReadCaptureCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByRef pCntA As Integer, ByRef pCntB As Integer) As Integer
    Public Declare Function USBM_TimerSetCaptureCnt Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, Optional ByVal CntA As Integer = 0, Optional ByVal CntB As Integer = 0) As Integer
    Public Declare Function USBM_ADStart Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal nCnv As Integer, ByVal CH As Integer, ByVal Scan As Integer, Optional ByVal lByte As Integer = 0, Optional ByVal Trig As Integer = 0) As Integer
    ''' <summary>
    ''' DstInc defaults to -1, unlike the default Inc of 1 in the block port transfers.
    ''' </summary>
    Public Declare Function USBM_ADCopy Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal DstPort As Integer, ByVal nCnv As Integer, ByVal CH As Integer, ByVal CKS As Integer, ByVal DMA_CH As Integer, Optional ByVal DstInc As Integer = -1) As Integer
    Public Declare Function USBM_ADReadCopyStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pnCnv As Integer, ByVal DMA_CH As Integer) As Integer
    Public Declare Function USBM_ADReadCopyBuffer Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal pData() As Short, ByVal nData As Integer, ByVal Inc As Integer, ByVal Dma As Byte) As Integer
    Public Declare Function USBM_ADStopCopy Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal DMA_CH As Integer) As Integer
    Public Declare Function USBM_SCISetDelimiter Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal pData() As Byte, ByVal nDelimiter As Integer) As Integer
    Public Declare Function USBM_GetQueueStatus Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pnQueue As Integer) As Integer

    Public Declare Function USBM_Purge Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal dwMask As Integer) As Integer
    Public Declare Function USBM_SetTimeouts Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal dwReadTimeout As Integer, ByVal dwWriteTimeout As Integer) As Integer
    '
    ' Ver 4.0.0.0(new)
    '
    Public Declare Function USBM_PCStartA Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_PCStop Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Bits As Byte) As Integer
    Public Declare Function USBM_TimerSetSinglePulse Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal CH As Integer, ByVal Setup As Integer, ByVal Width As Integer, Optional ByVal Pos As Integer = 0) As Integer

    ''' <summary>
    ''' USBM_GetFTHandle returns an Integer for a device handle, while FT_Purge and FT_SetTimeouts
    ''' below bind to FTD2XX.DLL directly rather than to USBM3069.DLL.
    ''' </summary>
    Public Declare Function USBM_GetFTHandle Lib "USBM3069.DLL" (ByVal hDev As Integer) As Integer
    Public Declare Function FT_Purge Lib "FTD2XX.DLL" Alias "FT_Purge" (ByVal hDev As Integer, ByVal dwMask As Integer) As Integer
    Public Declare Function FT_SetTimeouts Lib "FTD2XX.DLL" Alias "FT_SetTimeouts" (ByVal hDev As Integer, ByVal dwReadTimeout As Integer, ByVal dwWriteTimeout As Integer) As Integer
    '
    '  Ver 4.1.0.0(new)
    '
    Public Declare Function USBM_ReadPI Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pInfo As USBM_PRODUCT_INFO) As Integer
    ''' <summary>
    ''' phDev is written back through ByRef, so the handle lands in the caller's variable while the
    ''' function also returns an Integer.
    ''' </summary>
    Public Declare Function USBM_OpenByPI Lib "USBM3069.DLL" (ByRef phDev As Integer, ByVal pUuid As String, ByVal Number As Integer, ByVal Opt As Integer) As Integer

    '--------------------------------------
    '----- USBC, for compatibility library -----
    '--------------------------------------
    '
    '  Ver 2.5.0.0(new)
    '
    Public Declare Function USBM_PortWrite8A Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Port As Integer, ByVal Data As Byte, Optional ByVal Mask As Byte = (&HFFS)) As Integer

    '--------------------------------------
    '----- USBM.DLL common export function declaration -----
    '--------------------------------------
    '
    '  Ver 2.5.1.0(new)
    '
    Public Declare Function USBM_SetPassword Lib "USBM3069.DLL" (Optional ByVal pPass As String = vbNullString) As Integer
    Public Declare Function USBM_SetNetworkPort Lib "USBM3069.DLL" (Optional ByVal PortNumber As Integer = 0) As Integer
    Public Declare Function USBM_GetIFType Lib "USBM3069.DLL" (ByVal hDev As Integer) As Integer
    ''' <summary>
    ''' Opt defaults to USBM_IF_ANY Or USBM_LIST_UPDATE = &amp;HFF000001, and pID defaults to
    ''' Nothing, which is a null pointer; the handle comes back through phDev.
    ''' </summary>
    Public Declare Function USBM_OpenA Lib "USBM3069.DLL" (ByRef phDev As Integer, Optional ByVal pID As String = vbNullString, Optional ByVal Opt As Integer = USBM_IF_ANY Or USBM_LIST_UPDATE) As Integer
    ''' <summary>
    ''' A StringBuilder is marshaled as a writable buffer sized by its Capacity, so the caller must
    ''' set enough capacity before the call; pnDev and pnID come back through ByRef.
    ''' </summary>
    Public Declare Function USBM_ListDevicesA Lib "USBM3069.DLL" (ByRef pnDev As Integer, ByVal pID As System.Text.StringBuilder, ByRef pnID As Integer, ByVal Opt As Integer) As Integer
    Public Declare Function USBM_ReadVersionA Lib "USBM3069.DLL" (ByVal hDev As Integer, ByRef pVersion As Integer) As Integer
    Public Declare Function USBM_ATFSetCommand Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Address As Integer) As Integer
    Public Declare Function USBM_ATFSetMain Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Address As Integer) As Integer
    ''' <summary>
    ''' AsAny marshals pData according to its runtime type, whether array, string or structure; with
    ''' the defaults Nothing and 0, no data block is passed.
    ''' </summary>
    Public Declare Function USBM_ATFUserCommand Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal Command As Short, ByVal Param1 As Integer, ByVal Param2 As Integer, <MarshalAs(UnmanagedType.AsAny)> Optional ByVal pData As Object = Nothing, Optional ByVal nData As Integer = 0) As Integer
    ''' <summary>
    ''' Reserve defaults to Nothing, which is marshaled as a null pointer.
    ''' </summary>
    Public Declare Function USBM_ATFDownload Lib "USBM3069.DLL" (ByVal hDev As Integer, ByVal FileName As String, Optional ByVal Reserve As String = Nothing) As Integer
    ''' <summary>
    ''' Unlike the other ATF calls, this takes no device handle, only a file name and the ByRef
    ''' USBM_ATF_INFO record it fills.
    ''' </summary>
    Public Declare Function USBM_ATFGetInfo Lib "USBM3069.DLL" (ByVal FileName As String, ByRef pInfo As USBM_ATF_INFO) As Integer
End Module
