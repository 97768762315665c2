/* Stands in for LANFunction.dll, the cutting plotter's LAN link (Lib "LANFunction" in
 * 002_Project1/src/debug_m.vb). The plotters on the LAN are the files in $CAMLINK_PORT_DIR/LAN
 * (see portdir.h); one connection is open at a time, and what is written to it is appended to
 * that plotter's file. The TCP port number only has to be a valid one. A plotter's status record
 * (the bytes it answers a status query with) is the file "<name>.status" beside its file. */
#include <stdint.h>
#include "portdir.h"

typedef int32_t BOOL;
static FILE *conn;
static char conn_name[256];
static FILE *status;

/* TRUE and the index-th (1-based) plotter name while there is one */
BOOL GetLANPortName(int16_t index, char *inf)
{
    char name[256];
    if (!port_name_at("LAN", index, name, sizeof name)) return 0;
    strcpy(inf, name);
    return 1;
}

/* 0 when the connection to the plotter named inf is open */
int32_t LANPortOpen(const char *inf, int16_t port)
{
    if (conn || port <= 0) return 1;
    if (!(conn = port_open("LAN", inf))) return 2;
    snprintf(conn_name, sizeof conn_name, "%s", inf);
    return 0;
}

/* 0 when the open connection was closed */
int32_t LANPortClose(void)
{
    if (!conn) return 1;
    int r = fclose(conn);
    conn = NULL;
    return r == 0 ? 0 : 1;
}

/* sends the first len bytes of inf; FALSE on success */
BOOL LANPortWrite(int32_t len, const char *inf)
{
    size_t n = strlen(inf);
    if (!conn || len < 0) return 1;
    if ((size_t)len < n) n = (size_t)len;
    return !(fwrite(inf, 1, n, conn) == n && fflush(conn) == 0);
}

/* what the plotter sent back, into inf (capacity cap); returns the byte count */
int32_t LANReadBuff(char *inf, int32_t cap)
{
    if (!conn) { if (cap > 0) inf[0] = 0; return 0; }
    return port_reply("LAN", conn_name, inf, cap);
}

/* 0 when the status link to the plotter named inf is open (a link left open is closed first);
 * 2 when there is no such plotter or it has no status record */
int32_t LANPortOpenForStatus(const char *inf)
{
    char dir[4096], p[8192];
    if (status) { fclose(status); status = NULL; }
    if (!inf || !*inf || strchr(inf, '/') || !port_dir("LAN", dir, sizeof dir) || !is_port_file(dir, inf)) return 2;
    snprintf(p, sizeof p, "%s/%s.status", dir, inf);
    return (status = fopen(p, "rb")) ? 0 : 2;
}

/* up to size bytes of the status record into buf; returns the byte count */
int32_t LANReadBuffForStatus(char *buf, int32_t size)
{
    if (!status || size <= 0) return 0;
    return (int32_t)fread(buf, 1, (size_t)size, status);
}

/* 0 when the status link is closed */
int32_t LANPortCloseForStatus(void)
{
    if (status) { fclose(status); status = NULL; }
    return 0;
}
