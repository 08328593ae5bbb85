/*
 * Stand-in for FSLwinusb.dll, the board's Windows driver library, and for the board itself: a JM128
 * waiting in bootloader mode, plugged in while this library loads. Built as libFSLwinusb.so beside
 * the program, where Mono finds it for the program's Declare ... Lib "FSLwinusb.dll".
 * It holds the 128 KB flash in memory and answers the vendor requests the program sends.
 */
#include <stdint.h>
#include <string.h>

#define FLASH_SIZE 0x20000
#define BLOCK_SIZE 1024

typedef struct {
    uint8_t RequestType;
    uint8_t Request;
    uint16_t Value;
    uint16_t Index;
    uint16_t Length;
} WINUSB_SETUP_PACKET;

typedef struct {
    int32_t PipeType;
    uint8_t PipeId;
    uint16_t MaximumPacketSize;
    uint8_t Interval;
} WINUSB_PIPE_INFORMATION;

static uint8_t flash[FLASH_SIZE];
static uint8_t status;
static int busy_polls;

__attribute__((constructor)) static void plug_in(void)
{
    memset(flash, 0xFF, sizeof flash);
}

/* Test switch, not in the real library: the next `polls` status polls answer busy (0). */
void stand_in_answer_busy(int polls)
{
    busy_polls = polls;
}

/* wValue and wIndex are read big-endian. */
static uint16_t swapped(uint16_t word)
{
    return (uint16_t)((word >> 8) | (word << 8));
}

int usb_open_device(const void *guid)
{
    return guid != 0;
}

/* Pipes 0 to 3 of alternate setting 0: bulk OUT and IN pairs of 64 bytes. */
int usb_QueryPipe(uint8_t alternate, uint8_t index, WINUSB_PIPE_INFORMATION *pipe)
{
    if (alternate != 0 || index > 3)
        return 0;
    pipe->PipeType = 2;
    pipe->PipeId = (uint8_t)((index % 2 ? 0x80 : 0x00) | (index / 2 + 1));
    pipe->MaximumPacketSize = 64;
    pipe->Interval = 0;
    return 1;
}

/* Information type 1 is the device speed: full speed. */
int usb_QueryDeviceInformation(uint8_t type, uint64_t *length, uint8_t *buffer)
{
    if (type != 1 || *length < 1)
        return 0;
    buffer[0] = 2;
    *length = 1;
    return 1;
}

int usb_ControlTransfer(WINUSB_SETUP_PACKET *setup, uint8_t *buffer, int length, int *transferred)
{
    uint32_t address = (uint32_t)swapped(setup->Value) * 0x10000 + swapped(setup->Index);
    *transferred = 0;
    if (setup->RequestType == 0xC0 && setup->Request == 0x8F) {
        if (busy_polls > 0) {
            busy_polls--;
            buffer[0] = 0;
        } else
            buffer[0] = status;
    } else if (setup->RequestType == 0x40 && setup->Request == 0x82) {
        if (address >= FLASH_SIZE)
            status = 255;
        else {
            memset(flash + address / BLOCK_SIZE * BLOCK_SIZE, 0xFF, BLOCK_SIZE);
            status = 1;
        }
    } else if (setup->RequestType == 0x40 && (setup->Request == 0x81 || setup->Request == 0x87)) {
        if (address + (uint32_t)length > FLASH_SIZE)
            status = 255;
        else if (setup->Request == 0x81) {
            memcpy(flash + address, buffer, length);
            status = 1;
        } else
            status = memcmp(flash + address, buffer, length) ? 255 : 1;
    } else {
        return 0;
    }
    *transferred = length;
    return 1;
}
