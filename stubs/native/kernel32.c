/* Stands in for Windows' kernel32.dll (the calls 002_Project1 and 004_MigrationTool make through
 * Declare ... Lib "kernel32"): GlobalAlloc/Lock/Unlock/Free, RtlMoveMemory (declared under many
 * aliases), Get/WritePrivateProfileStringA on real INI files, CreateFileA/ReadFile/WriteFile/
 * SetFilePointer/CloseHandle/GetLastError on files and on the serial ports COMn / LPTn, and
 * GetCommState/SetCommState/SetCommTimeouts.
 * Paths: see winpath.h. Ports: the port COMn exists when the folder named by the environment
 * variable CAMLINK_PORT_DIR holds an entry COMn (a plain file, or a link to a tty/pty); bytes sent
 * to the port are appended to it. Without CAMLINK_PORT_DIR no port exists. */
#include <errno.h>
#include <fcntl.h>
#include <poll.h>
#include <stdint.h>
#include <termios.h>
#include <unistd.h>
#include "winpath.h"

typedef int32_t BOOL;
typedef uint32_t DWORD;

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_PATH_NOT_FOUND 3
#define ERROR_TOO_MANY_OPEN_FILES 4
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_INVALID_FUNCTION 1
#define ERROR_FILE_EXISTS 80
#define ERROR_INVALID_PARAMETER 87
#define ERROR_NEGATIVE_SEEK 131
#define ERROR_ALREADY_EXISTS 183
#define ERROR_WRITE_FAULT 29
#define ERROR_READ_FAULT 30

static __thread DWORD last_error;

static DWORD err_from_errno(int e)
{
    switch (e) {
    case ENOENT: return ERROR_FILE_NOT_FOUND;
    case ENOTDIR: return ERROR_PATH_NOT_FOUND;
    case EACCES: case EPERM: case EISDIR: case EROFS: return ERROR_ACCESS_DENIED;
    case EEXIST: return ERROR_FILE_EXISTS;
    case EMFILE: case ENFILE: return ERROR_TOO_MANY_OPEN_FILES;
    case EBADF: return ERROR_INVALID_HANDLE;
    case EINVAL: return ERROR_INVALID_PARAMETER;
    default: return ERROR_WRITE_FAULT;
    }
}

DWORD GetLastError(void) { return last_error; }

/* ---- memory ---- */
#define GMEM_ZEROINIT 0x40

void *GlobalAlloc(DWORD flags, int32_t bytes)
{
    void *p = (flags & GMEM_ZEROINIT) ? calloc(1, bytes > 0 ? (size_t)bytes : 1)
                                      : malloc(bytes > 0 ? (size_t)bytes : 1);
    last_error = p ? 0 : 8; /* ERROR_NOT_ENOUGH_MEMORY */
    return p;
}
void *GlobalLock(void *h) { return h; }          /* fixed memory: the handle is the address */
BOOL GlobalUnlock(void *h) { (void)h; last_error = 0; return 0; } /* no lock count on fixed memory */
void *GlobalFree(void *h) { free(h); return NULL; }
void RtlMoveMemory(void *dst, const void *src, intptr_t len)
{
    if (len > 0) memmove(dst, src, (size_t)(int32_t)len);
}

/* ---- INI files ---- */
static char *read_all(const char *path, size_t *len)
{
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    size_t cap = 4096, n = 0, r;
    char *b = malloc(cap + 1);
    while ((r = fread(b + n, 1, cap - n, f)) > 0) {
        n += r;
        if (n == cap) b = realloc(b, (cap *= 2) + 1);
    }
    fclose(f);
    if (n >= 3 && !memcmp(b, "\xEF\xBB\xBF", 3)) memmove(b, b + 3, n -= 3); /* UTF-8 byte order mark */
    b[n] = 0;
    *len = n;
    return b;
}

static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
}

/* Walks the lines of an INI text. For each line gives start/end; kind 1 = [section] (name in
 * ns..ne), 2 = key=value (key in ns..ne, value in vs..ve), 0 = other. */
struct iniline { const char *ls, *le, *ns, *ne, *vs, *ve; int kind; };
static const char *ini_next(const char *p, struct iniline *l)
{
    if (!*p) return NULL;
    l->ls = p;
    const char *e = strchr(p, '\n');
    l->le = e ? e + 1 : p + strlen(p);
    const char *s = p, *t = e ? e : l->le;
    trim(&s, &t);
    l->kind = 0;
    if (s < t && *s == '[') {
        const char *c = memchr(s, ']', (size_t)(t - s));
        if (c) { l->ns = s + 1; l->ne = c; trim(&l->ns, &l->ne); l->kind = 1; }
    } else if (s < t && *s != ';') {
        const char *q = memchr(s, '=', (size_t)(t - s));
        if (q) {
            l->ns = s; l->ne = q; trim(&l->ns, &l->ne);
            l->vs = q + 1; l->ve = t; trim(&l->vs, &l->ve);
            l->kind = 2;
        }
    }
    return l->le;
}

static int name_eq(const char *s, const char *e, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(e - s) == n && strncasecmp(s, name, n) == 0;
}

DWORD GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                               char *ret, DWORD size, const char *file)
{
    char path[4096];
    size_t len;
    const char *vs = NULL, *ve = NULL;
    win_path(file, path, sizeof path);
    char *text = read_all(path, &len);
    last_error = text ? 0 : ERROR_FILE_NOT_FOUND;
    if (text && app && key) {
        struct iniline l;
        int in = 0;
        for (const char *p = text; (p = ini_next(p, &l));) {
            if (l.kind == 1) in = name_eq(l.ns, l.ne, app);
            else if (l.kind == 2 && in && name_eq(l.ns, l.ne, key)) { vs = l.vs; ve = l.ve; break; }
        }
        if (vs && ve - vs >= 2 && (*vs == '"' || *vs == '\'') && ve[-1] == *vs) { vs++; ve--; }
    }
    if (!vs) {
        vs = def ? def : "";
        ve = vs + strlen(vs);
        while (ve > vs && ve[-1] == ' ') ve--;
    }
    DWORD n = 0;
    if (size > 0) {
        n = (DWORD)(ve - vs);
        if (n > size - 1) /* cut, but not inside a UTF-8 character */
            for (n = size - 1; n > 0 && ((unsigned char)vs[n] & 0xC0) == 0x80; n--) ;
        memcpy(ret, vs, n);
        ret[n] = 0;
        /* Mono hands the whole buffer back as UTF-8 text: the tail of a character cut by the
           terminator would make that fail, so it is blanked */
        for (DWORD k = n + 1; k < size && ((unsigned char)ret[k] & 0xC0) == 0x80; k++) ret[k] = ' ';
    }
    free(text);
    return n;
}

/* A new key goes after the last non-blank line of its section; a new section at the end. */
BOOL WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file)
{
    char path[4096], add[8192];
    size_t len = 0;
    if (!app) { last_error = ERROR_INVALID_PARAMETER; return 0; }
    win_path(file, path, sizeof path);
    char *text = read_all(path, &len);
    if (!text) { text = calloc(1, 1); len = 0; }
    snprintf(add, sizeof add, "%s=%s\r\n", key ? key : "", val ? val : "");
    char *out = malloc(len + strlen(app) + strlen(add) + 16), *o = out, *ins = NULL;
    struct iniline l;
    int in = 0, done = !key || !val;
    for (const char *p = text; (p = ini_next(p, &l));) {
        if (l.kind == 1) {
            if (in && !done) { /* leaving the section without the key */
                memmove(ins + strlen(add), ins, (size_t)(o - ins));
                memcpy(ins, add, strlen(add));
                o += strlen(add);
                done = 1;
            }
            in = name_eq(l.ns, l.ne, app);
            if (in && !key) continue; /* NULL key: delete the section */
        } else if (in && !key) {
            continue;
        } else if (in && l.kind == 2 && name_eq(l.ns, l.ne, key)) {
            if (!done) { o += sprintf(o, "%s", add); done = 1; }
            continue; /* replaced, or deleted by a NULL value */
        }
        memcpy(o, l.ls, (size_t)(l.le - l.ls));
        if (l.le == l.ls + strlen(l.ls) && l.le > l.ls && l.le[-1] != '\n') { o += l.le - l.ls; *o++ = '\r'; *o++ = '\n'; }
        else o += l.le - l.ls;
        if (in) {
            const char *s = l.ls, *t = l.le;
            trim(&s, &t);
            if (s < t) ins = o;
        }
    }
    if (!done) {
        if (in) { /* the section is the last one */
            memmove(ins + strlen(add), ins, (size_t)(o - ins));
            memcpy(ins, add, strlen(add));
            o += strlen(add);
        } else {
            o += sprintf(o, "[%s]\r\n%s", app, add);
        }
    }
    FILE *f = fopen(path, "wb");
    BOOL ok = 0;
    if (f) {
        ok = fwrite(out, 1, (size_t)(o - out), f) == (size_t)(o - out);
        ok = (fclose(f) == 0) && ok;
        last_error = ok ? 0 : ERROR_WRITE_FAULT;
    } else {
        last_error = errno == ENOENT ? ERROR_PATH_NOT_FOUND : err_from_errno(errno);
    }
    free(text);
    free(out);
    return ok;
}

/* ---- files and ports ---- */
typedef struct {
    DWORD DCBlength, BaudRate;
    uint8_t fFlow1, fFlow2; uint16_t fDummy2;
    uint16_t wReserved, XonLim, XoffLim;
    uint8_t ByteSize, Parity, StopBits, XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
    uint16_t wReserved1;
} DCB;
typedef struct { DWORD ReadInterval, ReadMultiplier, ReadConstant, WriteMultiplier, WriteConstant; } COMMTIMEOUTS;

#define MAXH 256
#define HBASE 0x100
static struct ent { int used, fd, port; char name[64]; DCB dcb; COMMTIMEOUTS to; } tab[MAXH];

static struct ent *get(intptr_t h)
{
    intptr_t i = (h - HBASE) / 4;
    if (h < HBASE || (h - HBASE) % 4 || i >= MAXH || !tab[i].used) { last_error = ERROR_INVALID_HANDLE; return NULL; }
    return &tab[i];
}

/* "COM3", "\\.\COM12", "LPT1" -> port name, else NULL */
static const char *port_name(const char *n)
{
    if (!strncmp(n, "\\\\.\\", 4)) n += 4;
    if ((strncasecmp(n, "COM", 3) && strncasecmp(n, "LPT", 3)) || !isdigit((unsigned char)n[3])) return NULL;
    for (const char *p = n + 3; *p; p++) if (!isdigit((unsigned char)*p)) return NULL;
    return n;
}

#define GENERIC_READ 0x80000000u
#define GENERIC_WRITE 0x40000000u

intptr_t CreateFileA(const char *name, DWORD acc, DWORD share, void *sa, DWORD disp, DWORD flags, void *tmpl)
{
    (void)share; (void)sa; (void)flags; (void)tmpl;
    char path[4096];
    int i, fd, flg, port = 0;
    const char *pn = name ? port_name(name) : NULL;
    for (i = 0; i < MAXH && tab[i].used; i++) ;
    if (i == MAXH) { last_error = ERROR_TOO_MANY_OPEN_FILES; return -1; }
    if (!name) { last_error = ERROR_INVALID_PARAMETER; return -1; }
    if (pn) {
        const char *dir = getenv("CAMLINK_PORT_DIR");
        struct stat st;
        if (!dir) { last_error = ERROR_FILE_NOT_FOUND; return -1; }
        for (int j = 0; j < MAXH; j++)
            if (tab[j].used && tab[j].port && !strcasecmp(tab[j].name, pn)) { last_error = ERROR_ACCESS_DENIED; return -1; }
        snprintf(path, sizeof path, "%s/%s", dir, pn);
        win_path(path, path, sizeof path);
        if (stat(path, &st) != 0) { last_error = ERROR_FILE_NOT_FOUND; return -1; }
        fd = open(path, O_RDWR | O_NOCTTY | O_NONBLOCK | (S_ISREG(st.st_mode) ? O_APPEND : 0));
        port = 1;
    } else {
        win_path(name, path, sizeof path);
        flg = (acc & GENERIC_READ) && (acc & GENERIC_WRITE) ? O_RDWR : (acc & GENERIC_WRITE) ? O_WRONLY : O_RDONLY;
        switch (disp) {
        case 1: flg |= O_CREAT | O_EXCL; break;   /* CREATE_NEW */
        case 2: flg |= O_CREAT | O_TRUNC; break;  /* CREATE_ALWAYS */
        case 3: break;                            /* OPEN_EXISTING */
        case 4: flg |= O_CREAT; break;            /* OPEN_ALWAYS */
        case 5: flg |= O_TRUNC; break;            /* TRUNCATE_EXISTING */
        default: last_error = ERROR_INVALID_PARAMETER; return -1;
        }
        int existed = access(path, F_OK) == 0;
        fd = open(path, flg, 0666);
        if (fd >= 0) last_error = (existed && (disp == 2 || disp == 4)) ? ERROR_ALREADY_EXISTS : 0;
    }
    if (fd < 0) {
        last_error = err_from_errno(errno);
        if (errno == ENOENT && strchr(path, '/')) {
            char d[4096];
            snprintf(d, sizeof d, "%s", path);
            *strrchr(d, '/') = 0;
            if (d[0] && access(d, F_OK) != 0) last_error = ERROR_PATH_NOT_FOUND;
        }
        return -1;
    }
    if (port) last_error = 0;
    memset(&tab[i], 0, sizeof tab[i]);
    tab[i].used = 1; tab[i].fd = fd; tab[i].port = port;
    snprintf(tab[i].name, sizeof tab[i].name, "%s", pn ? pn : "");
    if (port) { /* the state a freshly opened port reports: 9600 8N1, binary */
        tab[i].dcb.DCBlength = sizeof(DCB); tab[i].dcb.BaudRate = 9600; tab[i].dcb.fFlow1 = 1;
        tab[i].dcb.ByteSize = 8; tab[i].dcb.XonLim = 2048; tab[i].dcb.XoffLim = 512;
        tab[i].dcb.XonChar = 17; tab[i].dcb.XoffChar = 19;
    }
    return HBASE + 4 * (intptr_t)i;
}

BOOL CloseHandle(intptr_t h)
{
    struct ent *e = get(h);
    if (!e) return 0;
    close(e->fd);
    e->used = 0;
    last_error = 0;
    return 1;
}

static int port_wait(int fd, short ev, int ms)
{
    struct pollfd p = { fd, ev, 0 };
    return poll(&p, 1, ms) > 0;
}

BOOL ReadFile(intptr_t h, void *buf, DWORD n, DWORD *got, void *ovl)
{
    (void)ovl;
    struct ent *e = get(h);
    struct stat st;
    if (got) *got = 0;
    if (!e) return 0;
    if (e->port) {
        /* a plain file stands for a device that sends nothing back */
        if (fstat(e->fd, &st) == 0 && S_ISREG(st.st_mode)) { last_error = 0; return 1; }
        DWORD done = 0;
        int all0 = !e->to.ReadInterval && !e->to.ReadMultiplier && !e->to.ReadConstant;
        int ms = all0 ? -1 : (int)(e->to.ReadMultiplier * n + e->to.ReadConstant);
        if (e->to.ReadInterval == 0xFFFFFFFFu && !e->to.ReadMultiplier && !e->to.ReadConstant) ms = 0;
        while (done < n && port_wait(e->fd, POLLIN, ms)) {
            ssize_t r = read(e->fd, (char *)buf + done, n - done);
            if (r <= 0) break;
            done += (DWORD)r;
            if (ms == 0) break;
        }
        if (got) *got = done;
        last_error = 0;
        return 1;
    }
    ssize_t r = read(e->fd, buf, n);
    if (r < 0) { last_error = err_from_errno(errno); return 0; }
    if (got) *got = (DWORD)r;
    last_error = 0;
    return 1;
}

BOOL WriteFile(intptr_t h, const void *buf, DWORD n, DWORD *put, void *ovl)
{
    (void)ovl;
    struct ent *e = get(h);
    DWORD done = 0;
    if (put) *put = 0;
    if (!e) return 0;
    while (done < n) {
        ssize_t w = write(e->fd, (const char *)buf + done, n - done);
        if (w > 0) { done += (DWORD)w; continue; }
        if (w < 0 && errno == EAGAIN && e->port) {
            int ms = (int)(e->to.WriteMultiplier * n + e->to.WriteConstant);
            if (port_wait(e->fd, POLLOUT, ms ? ms : -1)) continue;
            break; /* write timeout: the bytes sent so far are reported */
        }
        if (w < 0) { last_error = err_from_errno(errno); if (put) *put = done; return 0; }
    }
    if (put) *put = done;
    last_error = 0;
    return 1;
}

int32_t SetFilePointer(intptr_t h, intptr_t dist, int32_t *high, DWORD method)
{
    struct ent *e = get(h);
    if (!e) return -1;
    if (method > 2) { last_error = ERROR_INVALID_PARAMETER; return -1; }
    int64_t off = high ? (int64_t)(((uint64_t)(uint32_t)*high << 32) | (uint32_t)dist) : (int64_t)(int32_t)dist;
    off_t r = lseek(e->fd, off, method == 0 ? SEEK_SET : method == 1 ? SEEK_CUR : SEEK_END);
    if (r < 0) { last_error = errno == EINVAL ? ERROR_NEGATIVE_SEEK : err_from_errno(errno); return -1; }
    if (high) *high = (int32_t)((uint64_t)r >> 32);
    last_error = 0;
    return (int32_t)(uint32_t)r;
}

static void apply_tty(struct ent *e)
{
    struct termios t;
    if (!isatty(e->fd) || tcgetattr(e->fd, &t) != 0) return;
    static const struct { DWORD b; speed_t s; } sp[] = {
        {300, B300}, {1200, B1200}, {2400, B2400}, {4800, B4800}, {9600, B9600},
        {19200, B19200}, {38400, B38400}, {57600, B57600}, {115200, B115200}};
    cfmakeraw(&t);
    for (size_t k = 0; k < sizeof sp / sizeof sp[0]; k++)
        if (sp[k].b == e->dcb.BaudRate) cfsetspeed(&t, sp[k].s);
    t.c_cflag &= ~(CSIZE | PARENB | PARODD | CSTOPB | CRTSCTS);
    t.c_cflag |= (e->dcb.ByteSize == 7 ? CS7 : e->dcb.ByteSize == 6 ? CS6 : e->dcb.ByteSize == 5 ? CS5 : CS8);
    if (e->dcb.Parity == 1 || e->dcb.Parity == 2) t.c_cflag |= PARENB | (e->dcb.Parity == 1 ? PARODD : 0);
    if (e->dcb.StopBits == 2) t.c_cflag |= CSTOPB;
    if (e->dcb.fFlow1 & 4) t.c_cflag |= CRTSCTS;                    /* fOutxCtsFlow */
    if (e->dcb.fFlow2 & 1) t.c_iflag |= IXON;                       /* fOutX */
    if (e->dcb.fFlow2 & 2) t.c_iflag |= IXOFF;                      /* fInX */
    t.c_cc[VSTART] = e->dcb.XonChar;
    t.c_cc[VSTOP] = e->dcb.XoffChar;
    tcsetattr(e->fd, TCSANOW, &t);
}

BOOL GetCommState(intptr_t h, DCB *d)
{
    struct ent *e = get(h);
    if (!e) return 0;
    if (!e->port) { last_error = ERROR_INVALID_FUNCTION; return 0; }
    *d = e->dcb;
    last_error = 0;
    return 1;
}

BOOL SetCommState(intptr_t h, const DCB *d)
{
    struct ent *e = get(h);
    if (!e) return 0;
    if (!e->port) { last_error = ERROR_INVALID_FUNCTION; return 0; }
    if (d->BaudRate == 0 || d->ByteSize < 5 || d->ByteSize > 8 || d->Parity > 4 || d->StopBits > 2) {
        last_error = ERROR_INVALID_PARAMETER;
        return 0;
    }
    e->dcb = *d;
    apply_tty(e);
    last_error = 0;
    return 1;
}

BOOL SetCommTimeouts(intptr_t h, const COMMTIMEOUTS *t)
{
    struct ent *e = get(h);
    if (!e) return 0;
    if (!e->port) { last_error = ERROR_INVALID_FUNCTION; return 0; }
    e->to = *t;
    last_error = 0;
    return 1;
}
