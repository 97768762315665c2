/*
 * Stand-in for NtWebClientCom.dll, the vendor's common native DLL that NorreRa calls through
 * NorreRa.NtComDll.NtComDllCtrl (registry access, licence stores, code-key derivation).
 * Built to libNtWebClientCom.so; Mono finds it for DllImport("NtWebClientCom.dll").
 *
 * Setting: environment variable NTWEBCLIENT_DIR (default: $HOME/.ntwebclient).
 *   registry entries: $NTWEBCLIENT_DIR/registry/<HKLM|HKCU|HK<id>>/<subkey with \ as />/<entry>
 *                     (one file per entry, the value as UTF-8 text)
 *   log level:        environment variable NTWEBCLIENT_LOG_LEVEL (default 1)
 * The licence stores are always those of an installed machine that was never activated, whatever
 * lies on disk: Prn, Cut and EllerenEnv hand back every value blank, Win and EllerenEnvUser report
 * failure (nothing set); the licence setters keep nothing and report failure. So no licence passes.
 * Strings are UTF-16 (CharSet.Unicode). Return values: 1 = success, 0 = failure.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <stdarg.h>
#include <sys/stat.h>
#include <unistd.h>

#include "wstr.h"
#define NT_SUCCESS 1
#define NT_FAILED 0
#define VALUE_MAX 1023   /* callers pass StringBuilders of at least 256 chars; registry ones 1024 */

static char g_root[1024];

/* ---- UTF-16 <-> UTF-8 ---- */

static void from_utf8(const char *s, wch *out, size_t maxchars)
{
    size_t o = 0;
    const unsigned char *p = (const unsigned char *)s;
    if (!out) return;
    while (*p && o < maxchars) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = ((c & 0x07) << 18) | ((p[0] & 0x3F) << 12) | ((p[1] & 0x3F) << 6) | (p[2] & 0x3F); p += 3; }
        else if (c >= 0xE0) { c = ((c & 0x0F) << 12) | ((p[0] & 0x3F) << 6) | (p[1] & 0x3F); p += 2; }
        else if (c >= 0xC0) { c = ((c & 0x1F) << 6) | (p[0] & 0x3F); p += 1; }
        if (c >= 0x10000) {
            if (o + 2 > maxchars) break;
            c -= 0x10000; out[o++] = 0xD800 + (c >> 10); out[o++] = 0xDC00 + (c & 0x3FF);
        } else out[o++] = (wch)c;
    }
    out[o] = 0;
}

/* ---- paths ---- */
static const char *base_dir(char *buf, size_t cap)
{
    const char *d = getenv("NTWEBCLIENT_DIR");
    if (d && *d) snprintf(buf, cap, "%s", d);
    else snprintf(buf, cap, "%s/.ntwebclient", getenv("HOME") ? getenv("HOME") : "/tmp");
    return buf;
}

/* directory of a registry key: <base>/registry/<hive>/<subkey> */
static void key_dir(int id, const wch *subkey, char *out, size_t cap)
{
    char b[1024], k[1024], hive[16];
    if (id == 2) strcpy(hive, "HKLM"); else if (id == 1) strcpy(hive, "HKCU"); else snprintf(hive, sizeof hive, "HK%d", id);
    to_utf8(subkey, k, sizeof k);
    for (char *p = k; *p; p++) if (*p == '\\') *p = '/';
    snprintf(out, cap, "%s/registry/%s/%s", base_dir(b, sizeof b), hive, k);
}

static void entry_path(int id, const wch *subkey, const wch *key, char *out, size_t cap)
{
    char d[1536], e[512];
    key_dir(id, subkey, d, sizeof d);
    to_utf8(key, e, sizeof e);
    snprintf(out, cap, "%s/%s", d, e);
}

static int read_text(const char *path, char *buf, size_t cap)
{
    FILE *f = fopen(path, "rb");
    size_t n;
    if (!f) return 0;
    n = fread(buf, 1, cap - 1, f);
    fclose(f);
    buf[n] = 0;
    while (n > 0 && (buf[n - 1] == '\n' || buf[n - 1] == '\r')) buf[--n] = 0;
    return 1;
}

static int write_text(const char *path, const char *text)
{
    char dir[2048];
    FILE *f;
    snprintf(dir, sizeof dir, "%s", path);
    char *slash = strrchr(dir, '/');
    if (slash) { *slash = 0; mkdirs(dir); }
    f = fopen(path, "wb");
    if (!f) return 0;
    fputs(text, f);
    fclose(f);
    return 1;
}

/* ---- library ---- */
void NtWebClientCom_Initialize(const wch *rootkey) { to_utf8(rootkey, g_root, sizeof g_root); }
void NtWebClientCom_Finalize(void) { g_root[0] = 0; }

int GetLogLevel(const wch *moduleName)
{
    const char *l = getenv("NTWEBCLIENT_LOG_LEVEL");
    (void)moduleName;
    return (l && *l) ? atoi(l) : 1;
}

int GetSzEntry(int id, const wch *subkey, const wch *key, wch *value)
{
    char p[2048], v[VALUE_MAX * 4 + 1];
    entry_path(id, subkey, key, p, sizeof p);
    if (!read_text(p, v, sizeof v)) return NT_FAILED;
    from_utf8(v, value, VALUE_MAX);
    return NT_SUCCESS;
}

int GetDWordEntry(int id, const wch *subkey, const wch *key, uint32_t *value)
{
    char p[2048], v[64];
    entry_path(id, subkey, key, p, sizeof p);
    if (!read_text(p, v, sizeof v)) return NT_FAILED;
    *value = (uint32_t)strtoul(v, NULL, 10);
    return NT_SUCCESS;
}

int SetSzEntry(int id, const wch *subkey, const wch *key, const wch *value)
{
    char p[2048], v[VALUE_MAX * 4 + 1];
    entry_path(id, subkey, key, p, sizeof p);
    to_utf8(value, v, sizeof v);
    return write_text(p, v) ? NT_SUCCESS : NT_FAILED;
}

int SetDWordEntry(int id, const wch *subkey, const wch *key, uint32_t value)
{
    char p[2048], v[32];
    entry_path(id, subkey, key, p, sizeof p);
    snprintf(v, sizeof v, "%u", value);
    return write_text(p, v) ? NT_SUCCESS : NT_FAILED;
}

int IsExistKey(int id, const wch *subkey)
{
    char d[1536];
    struct stat st;
    key_dir(id, subkey, d, sizeof d);
    return stat(d, &st) == 0 && S_ISDIR(st.st_mode);
}

int IsExistEntry(int id, const wch *subkey, const wch *key)
{
    char p[2048];
    struct stat st;
    entry_path(id, subkey, key, p, sizeof p);
    return stat(p, &st) == 0 && S_ISREG(st.st_mode);
}

int DelEntry(int id, const wch *subkey, const wch *key)
{
    char p[2048];
    entry_path(id, subkey, key, p, sizeof p);
    return unlink(p) == 0 ? NT_SUCCESS : NT_FAILED;
}

/* ---- licence stores: always those of an installed machine that was never activated ---- */
static int store_kept(const char *kind)
{
    return strcmp(kind, "Win") != 0 && strcmp(kind, "EllerenEnvUser") != 0;
}

static int store_set(const char *kind, int n, ...)
{
    (void)kind; (void)n;
    return NT_FAILED;                    /* keeps nothing */
}

static int store_get(const char *kind, int n, ...)
{
    va_list ap;
    if (!store_kept(kind)) return NT_FAILED;            /* nothing set */
    va_start(ap, n);
    for (int i = 0; i < n; i++) {
        wch *out = va_arg(ap, wch *);
        if (out) out[0] = 0;
    }
    va_end(ap);
    return NT_SUCCESS;
}

static int store_exists(const char *kind) { return store_kept(kind) ? NT_SUCCESS : NT_FAILED; }

int SetPrnInfo(int key1, int key2, const wch *key, const wch *proNo, const wch *ripVer, const wch *date,
               const wch *serial, const wch *pcId, const wch *cancel, const wch *locale, const wch *formatVer,
               const wch *folderRip)
{
    (void)key1; (void)key2; (void)key; (void)folderRip;
    return store_set("Prn", 8, proNo, ripVer, date, serial, pcId, cancel, locale, formatVer);
}

int GetPrnInfo(int key1, int key2, const wch *key, wch *proNo, wch *ripVer, wch *date, wch *serial,
               wch *pcId, wch *cancel, wch *locale, wch *formatVer, const wch *folderRip)
{
    (void)key1; (void)key2; (void)key; (void)folderRip;
    return store_get("Prn", 8, proNo, ripVer, date, serial, pcId, cancel, locale, formatVer);
}

int SetCutInfo(int key1, int key2, const wch *folderRip, const wch *cancel, const wch *formatVer)
{
    (void)key1; (void)key2; (void)folderRip;
    return store_set("Cut", 2, cancel, formatVer);
}

int GetCutInfo(int key1, int key2, const wch *folderRip, wch *cancel, wch *formatVer)
{
    (void)key1; (void)key2; (void)folderRip;
    return store_get("Cut", 2, cancel, formatVer);
}

int GetWinInfo(int key1, int key2, wch *status, wch *timeLimit, wch *proNo, wch *ripVer, wch *date,
               wch *serial, wch *pcId, wch *cancel, wch *locale, wch *lastRun, wch *formatVer)
{
    (void)key1; (void)key2;
    return store_get("Win", 11, status, timeLimit, proNo, ripVer, date, serial, pcId, cancel, locale, lastRun, formatVer);
}

int IsWinInfo(int key1, int key2) { (void)key1; (void)key2; return store_exists("Win"); }

int SetEllerenEnvInfo(int key1, int key2, const wch *status, const wch *timeLimit, const wch *proNo,
                      const wch *ripVer, const wch *date, const wch *serial, const wch *pcId, const wch *cancel,
                      const wch *locale, const wch *lastRun, const wch *formatVer)
{
    (void)key1; (void)key2;
    return store_set("EllerenEnv", 11, status, timeLimit, proNo, ripVer, date, serial, pcId, cancel, locale, lastRun, formatVer);
}

int GetEllerenEnvInfo(int key1, int key2, wch *status, wch *timeLimit, wch *proNo, wch *ripVer, wch *date,
                      wch *serial, wch *pcId, wch *cancel, wch *locale, wch *lastRun, wch *formatVer)
{
    (void)key1; (void)key2;
    return store_get("EllerenEnv", 11, status, timeLimit, proNo, ripVer, date, serial, pcId, cancel, locale, lastRun, formatVer);
}

int IsEllerenEnvInfo(int key1, int key2) { (void)key1; (void)key2; return store_exists("EllerenEnv"); }

int SetEllerenEnvUserInfo(int key1, int key2, const wch *status, const wch *timeLimit, const wch *proNo,
                          const wch *ripVer, const wch *date, const wch *serial, const wch *pcId, const wch *cancel,
                          const wch *locale, const wch *lastRun, const wch *userid, const wch *mail,
                          const wch *company, const wch *division, const wch *address, const wch *prnPlotter,
                          const wch *formatVer)
{
    (void)key1; (void)key2;
    return store_set("EllerenEnvUser", 17, status, timeLimit, proNo, ripVer, date, serial, pcId, cancel, locale,
                     lastRun, userid, mail, company, division, address, prnPlotter, formatVer);
}

int GetEllerenEnvUserInfo(int key1, int key2, wch *status, wch *timeLimit, wch *proNo, wch *ripVer, wch *date,
                          wch *serial, wch *pcId, wch *cancel, wch *locale, wch *lastRun, wch *userid, wch *mail,
                          wch *company, wch *division, wch *address, wch *prnPlotter, wch *formatVer)
{
    (void)key1; (void)key2;
    return store_get("EllerenEnvUser", 17, status, timeLimit, proNo, ripVer, date, serial, pcId, cancel, locale,
                     lastRun, userid, mail, company, division, address, prnPlotter, formatVer);
}

/* ---- key derivation (own scheme: FNV-1a over the inputs, written as hex) ---- */
static uint64_t fnv(uint64_t h, const void *data, size_t n)
{
    const unsigned char *p = data;
    for (size_t i = 0; i < n; i++) { h ^= p[i]; h *= 1099511628211ULL; }
    return h;
}

static void derive_hex(const char *label, int a, int b, int c, const char *text, int hexchars, wch *out)
{
    uint64_t h = 1469598103934665603ULL;
    int o = 0;
    h = fnv(h, label, strlen(label));
    h = fnv(h, &a, sizeof a); h = fnv(h, &b, sizeof b); h = fnv(h, &c, sizeof c);
    h = fnv(h, text, strlen(text));
    while (o < hexchars) {
        h = fnv(h, &o, sizeof o);
        for (int i = 0; i < 16 && o < hexchars; i++) out[o++] = "0123456789abcdef"[(h >> (i * 4)) & 0xF];
    }
    out[o] = 0;
}

int GetCodeInfo(int key1, int key2, int flg, const wch *codeKeyIn, const wch *codeIVIn, wch *codeKeyOut, wch *codeIVOut)
{
    char k[1024], v[1024];
    to_utf8(codeKeyIn, k, sizeof k);
    to_utf8(codeIVIn, v, sizeof v);
    if (!k[0] || !v[0] || !codeKeyOut || !codeIVOut) return NT_FAILED;
    derive_hex("key", key1, key2, flg, k, 32, codeKeyOut);
    derive_hex("iv", key1, key2, flg, v, 16, codeIVOut);
    return NT_SUCCESS;
}

int GetRlArgKey(wch *outputval)
{
    char who[512], host[256] = "";
    gethostname(host, sizeof host - 1);
    snprintf(who, sizeof who, "%s@%s", getenv("USER") ? getenv("USER") : "", host);
    derive_hex("rlarg", 0, 0, 0, who, 32, outputval);
    return NT_SUCCESS;
}
