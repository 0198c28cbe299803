/*
 * Device stand-in, not the real driver: it answers for the two Windows DLLs of the USB I/O board,
 * USBM3069.DLL (the board's driver) and M3069Serial.dll (its serial firmware library), and for the
 * board itself with the three chips the samples drive: a 24C02 I2C EEPROM, a 93C46 EEPROM and an
 * AD8400 digital potentiometer. There is no USB and no firmware; the chips live in memory here.
 * Only the entry points that the three programs call are given, with the native arguments of
 * 003_Project1/src/USBM3069.vb and M3069Serial.vb. Mono loads this one library under both names.
 * While USBM3069_NO_DEVICE is set, USBM_Open finds no board.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define TW_OK 0
#define TW_INVALID_HANDLE 1
#define TW_I2CS_NACK (-510)
#define BOARD 1
#define EE24_SLAVE 0xA0

static int opened;
static unsigned char ee24[256];
static unsigned short ee93[64];
static int ee93_write_enabled;
static unsigned pot_shift;
static int wiper = 0x80;

__attribute__((constructor)) static void new_chips(void)
{
    memset(ee24, 0xFF, sizeof ee24);
    memset(ee93, 0xFF, sizeof ee93);
}

static int check(int hDev)
{
    return opened && hDev == BOARD ? TW_OK : TW_INVALID_HANDLE;
}

int USBM_Open(const char *pSerial)
{
    (void)pSerial;
    if (getenv("USBM3069_NO_DEVICE"))
        return 0;
    opened = 1;
    return BOARD;
}

int USBM_Close(int hDev)
{
    int status = check(hDev);
    opened = 0;
    return status;
}

int USBM_Initialize(int hDev) { return check(hDev); }
int USBM_PortWrite8(int hDev, int Port, unsigned char Data) { return check(hDev); }
int USBM_PortSetDir(int hDev, int Port, unsigned char Bits) { return check(hDev); }
int ATF_SerialAttach(int hDev) { return check(hDev); }
int ATF_SerialDetach(int hDev) { return check(hDev); }
int ATF_I2CSetPort(int hDev, int Port, int SclBit, int SdaBit, unsigned char DDR) { return check(hDev); }
int ATF_SPISetPort(int hDev, int Port, int CLKBit, int DOBit, int DIBit, int CSPort, unsigned char CSBits)
{
    return check(hDev);
}

/* 24C02: 256 bytes at slave address A0; the address wraps at 256. */
static int ee24_transfer(int hDev, unsigned char SlaveAddr, int Addr, unsigned char *pData, int *pn, int write)
{
    int i;
    if (check(hDev))
        return TW_INVALID_HANDLE;
    if (SlaveAddr != EE24_SLAVE) {
        *pn = 0;
        return TW_I2CS_NACK;
    }
    for (i = 0; i < *pn; i++) {
        if (write)
            ee24[(Addr + i) & 0xFF] = pData[i];
        else
            pData[i] = ee24[(Addr + i) & 0xFF];
    }
    return TW_OK;
}

int ATF_EE24Read(int hDev, unsigned char SlaveAddr, int Addr, unsigned char *pData, int *pnRead, int nAddrBits)
{
    return ee24_transfer(hDev, SlaveAddr, Addr, pData, pnRead, 0);
}

int ATF_EE24Write(int hDev, unsigned char SlaveAddr, int Addr, unsigned char *pData, int *pnWrite, int nAddrBits)
{
    return ee24_transfer(hDev, SlaveAddr, Addr, pData, pnWrite, 1);
}

/* 93C46: 64 words of 16 bits; writes and erases change it only while write-enable is set. */
int ATF_EE93WriteEnable(int hDev, int flgEnable, int nAddrBits)
{
    if (check(hDev))
        return TW_INVALID_HANDLE;
    ee93_write_enabled = flgEnable != 0;
    return TW_OK;
}

int ATF_EE93WriteAll(int hDev, unsigned short Data, int nAddrBits)
{
    int i;
    if (check(hDev))
        return TW_INVALID_HANDLE;
    for (i = 0; ee93_write_enabled && i < 64; i++)
        ee93[i] = Data;
    return TW_OK;
}

int ATF_EE93EraseAll(int hDev, int nAddrBits)
{
    return ATF_EE93WriteAll(hDev, 0xFFFF, nAddrBits);
}

int ATF_EE93Write(int hDev, int Addr, const unsigned short *pData, short nDataWords, int nAddrBits)
{
    int i;
    if (check(hDev))
        return TW_INVALID_HANDLE;
    for (i = 0; ee93_write_enabled && i < nDataWords; i++)
        ee93[(Addr + i) & 63] = pData[i];
    return TW_OK;
}

int ATF_EE93Read(int hDev, int Addr, unsigned short *pData, short nDataWords, int nAddrBits)
{
    int i;
    if (check(hDev))
        return TW_INVALID_HANDLE;
    for (i = 0; i < nDataWords; i++)
        pData[i] = ee93[(Addr + i) & 63];
    return TW_OK;
}

/* AD8400: a 10-bit shift register, A1 A0 D7..D0, taken in MSB first; address 00 sets the wiper. */
int ATF_SPIWriteRead(int hDev, const unsigned char *pWrite, int nWriteBits, unsigned char *pRead, int nReadBits,
                     unsigned char Mode)
{
    int i;
    if (check(hDev))
        return TW_INVALID_HANDLE;
    for (i = 0; i < nWriteBits; i++)
        pot_shift = ((pot_shift << 1) | ((pWrite[i / 8] >> (7 - i % 8)) & 1)) & 0x3FF;
    if ((pot_shift >> 8) == 0 && (int)pot_shift != wiper) {
        wiper = pot_shift;
        fprintf(stderr, "AD8400 wiper = %d\n", wiper);
    }
    return TW_OK;
}

/* For the tests alone: the AD8400's wiper position. */
int STUB_AD8400Wiper(void) { return wiper; }
