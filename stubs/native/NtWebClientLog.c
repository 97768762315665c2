/*
 * Stand-in for NtWebClientLog.dll, the vendor's native log DLL that NorreRa calls through
 * NorreRa.NtLogDll.NtLogDllCtrl. Built to libNtWebClientLog.so (found for DllImport("NtWebClientLog.dll")).
 *
 * The two log calls append lines to a log file:
 *   - environment variable NTWEBCLIENT_LOG_FILE names the file, if set;
 *   - else NtWebClientLog_Initialize(path, 0) logs to <path>/Log/NtWebClient.log (a real folder),
 *     and NtWebClientLog_Initialize(regkey, 1) or no Initialize at all logs to
 *     $NTWEBCLIENT_DIR/log/NtWebClient.log (default $HOME/.ntwebclient/log/NtWebClient.log).
 * Strings are UTF-16 (CharSet.Unicode).
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <time.h>
#include <sys/stat.h>

typedef uint16_t wch;

static char g_file[2048];

static void to_utf8(const wch *s, char *out, size_t cap)
{
    size_t o = 0;
    if (!s) { out[0] = 0; return; }
    for (; *s && o + 4 < cap; s++) {
        uint32_t c = *s;
        if (c >= 0xD800 && c < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000) { c = 0x10000 + ((c - 0xD800) << 10) + (s[1] - 0xDC00); s++; }
        if (c < 0x80) out[o++] = (char)c;
        else if (c < 0x800) { out[o++] = 0xC0 | (c >> 6); out[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { out[o++] = 0xE0 | (c >> 12); out[o++] = 0x80 | ((c >> 6) & 0x3F); out[o++] = 0x80 | (c & 0x3F); }
        else { out[o++] = 0xF0 | (c >> 18); out[o++] = 0x80 | ((c >> 12) & 0x3F); out[o++] = 0x80 | ((c >> 6) & 0x3F); out[o++] = 0x80 | (c & 0x3F); }
    }
    out[o] = 0;
}

static void mkdirs(const char *path)
{
    char tmp[2048];
    snprintf(tmp, sizeof tmp, "%s", path);
    for (char *p = tmp + 1; *p; p++)
        if (*p == '/') { *p = 0; mkdir(tmp, 0755); *p = '/'; }
    mkdir(tmp, 0755);
}

/* folder + file name; creates the folder */
static void set_file(const char *dir)
{
    mkdirs(dir);
    snprintf(g_file, sizeof g_file, "%s/NtWebClient.log", dir);
}

static void default_file(void)
{
    char dir[1536];
    const char *d = getenv("NTWEBCLIENT_DIR");
    if (d && *d) snprintf(dir, sizeof dir, "%s/log", d);
    else snprintf(dir, sizeof dir, "%s/.ntwebclient/log", getenv("HOME") ? getenv("HOME") : "/tmp");
    set_file(dir);
}

static FILE *open_log(void)
{
    const char *f = getenv("NTWEBCLIENT_LOG_FILE");
    if (f && *f) return fopen(f, "a");
    if (!g_file[0]) default_file();
    return fopen(g_file, "a");
}

int NtWebClientLog_Initialize(const wch *rootkey, int reguse)
{
    char path[1024], dir[1536];
    FILE *f;
    const char *named = getenv("NTWEBCLIENT_LOG_FILE");
    if (named && *named) {
        /* the setting names the file: nothing to choose */
    } else if (reguse == 0) {
        to_utf8(rootkey, path, sizeof path);
        snprintf(dir, sizeof dir, "%s/Log", path);
        set_file(dir);
    } else {
        default_file();
    }
    f = open_log();
    if (!f) return 0;
    fclose(f);
    return 1;
}

void NtWebClientLog_Finalize(void) { g_file[0] = 0; }

static void write_line(const char *kind, int a, int b, const wch *msg, const wch *name, int line, intptr_t obj)
{
    char m[8192], n[1024], ts[32];
    time_t t = time(NULL);
    FILE *f = open_log();
    if (!f) return;
    strftime(ts, sizeof ts, "%Y-%m-%d %H:%M:%S", localtime(&t));
    to_utf8(msg, m, sizeof m);
    to_utf8(name, n, sizeof n);
    fprintf(f, "%s [%s %d/%d] id=%ld %s(%d): %s\n", ts, kind, a, b, (long)obj, n, line, m);
    fclose(f);
}

void WebClientMsgLogW(int logLvl, const wch *msg, const wch *fileName, int lineNumber, intptr_t rootObj)
{
    write_line("LOG", logLvl, 0, msg, fileName, lineNumber, rootObj);
}

void WebClientMsgErrW(int errMsgId, int errDetailCode, const wch *msg, const wch *fileName, int lineNumber, intptr_t rootObj)
{
    write_line("ERR", errMsgId, errDetailCode, msg, fileName, lineNumber, rootObj);
}
