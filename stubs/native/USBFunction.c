/* Stands in for USBFunction.dll, the cutting plotter's USB link (Lib "USBFunction" in
 * 002_Project1/src/debug_m.vb). The plotters on USB are the files in $CAMLINK_PORT_DIR/USB (see
 * portdir.h); one is open at a time, and what is written to it is appended to its file. */
#include <stdint.h>
#include "portdir.h"

typedef int32_t BOOL;
static FILE *conn;

/* TRUE, the device name (also given as the second name) and openErr 0 while a device exists */
BOOL GetUSBPortName(int16_t index, char *device, char *guid, int32_t *openErr)
{
    char name[256];
    if (!port_name_at("USB", index, name, sizeof name)) return 0;
    strcpy(device, name);
    strcpy(guid, name);
    if (openErr) *openErr = 0;
    return 1;
}

/* 0 when the device is open */
int32_t USBPortOpen(const char *portName)
{
    if (conn) return 1;
    return (conn = port_open("USB", portName)) ? 0 : 2;
}

/* non-zero when the open device was closed */
int32_t USBPortClose(void)
{
    if (!conn) return 0;
    int r = fclose(conn);
    conn = NULL;
    return r == 0;
}

/* sends the first len bytes of inf; FALSE on success */
BOOL USBPortWrite(int32_t len, const char *inf)
{
    size_t n = strlen(inf);
    if (!conn || len < 0) return 1;
    if ((size_t)len < n) n = (size_t)len;
    return !(fwrite(inf, 1, n, conn) == n && fflush(conn) == 0);
}
