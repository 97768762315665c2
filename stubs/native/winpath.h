/* Shared by the native stand-ins for Windows DLLs (kernel32, shell32, MgDataAccess):
 * turns a path as a Windows program passes it into a path on this machine.
 * - "\" becomes "/".
 * - A drive letter "X:" is replaced by the folder in the environment variable CAMLINK_DRIVE_X
 *   (e.g. CAMLINK_DRIVE_C=/srv/c); without that variable the drive letter is dropped, so
 *   "C:\CAMLINK2\a.ini" becomes "/CAMLINK2/a.ini".
 * - Windows names are case-insensitive: a part of the path that does not exist as written is
 *   matched case-insensitively against the folder's entries (as MONO_IOMAP does for managed code). */
#ifndef WINPATH_H
#define WINPATH_H
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

static void win_path(const char *in, char *out, size_t n)
{
    char tmp[4096];
    const char *rest = in ? in : "";
    tmp[0] = 0;
    if (isalpha((unsigned char)rest[0]) && rest[1] == ':') {
        char var[] = "CAMLINK_DRIVE_X";
        var[14] = (char)toupper((unsigned char)rest[0]);
        const char *root = getenv(var);
        rest += 2;
        snprintf(tmp, sizeof tmp, "%s%s%s", root ? root : "",
                 (*rest == '\\' || *rest == '/') ? "" : "/", rest);
    } else {
        snprintf(tmp, sizeof tmp, "%s", rest);
    }
    for (char *p = tmp; *p; p++)
        if (*p == '\\') *p = '/';

    /* case-insensitive resolution, one component at a time */
    struct stat st;
    if (stat(tmp, &st) == 0 || tmp[0] == 0) { snprintf(out, n, "%s", tmp); return; }
    char res[4096];
    size_t len = 0;
    const char *p = tmp;
    res[0] = 0;
    if (*p == '/') { res[0] = '/'; res[1] = 0; len = 1; while (*p == '/') p++; }
    int matching = 1;
    while (*p) {
        const char *e = strchr(p, '/');
        size_t cl = e ? (size_t)(e - p) : strlen(p);
        char comp[1024];
        if (cl >= sizeof comp) cl = sizeof comp - 1;
        memcpy(comp, p, cl); comp[cl] = 0;
        char cand[4096];
        snprintf(cand, sizeof cand, "%s%s", res, comp);
        if (matching && stat(cand, &st) != 0) {
            DIR *d = opendir(len ? res : ".");
            struct dirent *de;
            int found = 0;
            while (d && (de = readdir(d)))
                if (strcasecmp(de->d_name, comp) == 0) { snprintf(comp, sizeof comp, "%s", de->d_name); found = 1; break; }
            if (d) closedir(d);
            if (!found) matching = 0;
        }
        len = strlen(res);
        snprintf(res + len, sizeof res - len, "%s%s", comp, e ? "/" : "");
        len = strlen(res);
        if (!e) break;
        p = e;
        while (*p == '/') p++;
    }
    snprintf(out, n, "%s", res);
}
#endif
