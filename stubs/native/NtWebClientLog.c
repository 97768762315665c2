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

#include "wstr.h"

static char g_file[2048];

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
