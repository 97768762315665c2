/* Stands in for Windows' shell32.dll as 002_Project1 calls it (Lib "shell32"): ShellExecuteA opens
 * the file with this machine's opener (xdg-open, when it is on PATH) and returns 42; without an
 * opener it records the call as a line "<operation>\t<file>\t<parameters>\t<directory>" in the
 * file named by CAMLINK_SHELLEXECUTE_LOG (default: ShellExecute.log in the current folder) and
 * returns SE_ERR_NOASSOC (31), since nothing here is associated with the file. */
#include <stdint.h>
#include <sys/wait.h>
#include <unistd.h>
#include "winpath.h"

static int on_path(const char *prog)
{
    const char *path = getenv("PATH");
    char buf[4096];
    while (path && *path) {
        const char *e = strchr(path, ':');
        size_t n = e ? (size_t)(e - path) : strlen(path);
        snprintf(buf, sizeof buf, "%.*s/%s", (int)n, path, prog);
        if (access(buf, X_OK) == 0) return 1;
        path = e ? e + 1 : NULL;
    }
    return 0;
}

intptr_t ShellExecuteA(intptr_t hwnd, const char *op, const char *file, const char *params, const char *dir, int32_t show)
{
    (void)hwnd; (void)show;
    char path[4096], d[4096];
    if (!file || !*file) return 2; /* ERROR_FILE_NOT_FOUND */
    win_path(dir ? dir : "", d, sizeof d);
    win_path(file, path, sizeof path);
    if (path[0] != '/' && d[0]) { /* a relative name is taken from the given folder */
        char t[8192];
        snprintf(t, sizeof t, "%s/%s", d, path);
        win_path(t, path, sizeof path);
    }
    if (access(path, F_OK) != 0) return 2;
    if (on_path("xdg-open") && (!op || !*op || !strcasecmp(op, "open"))) {
        pid_t p = fork();
        if (p == 0) { /* detach: the opener outlives this call */
            if (fork() == 0) { setsid(); execlp("xdg-open", "xdg-open", path, (char *)NULL); }
            _exit(0);
        }
        if (p > 0) { waitpid(p, NULL, 0); return 42; }
    }
    const char *log = getenv("CAMLINK_SHELLEXECUTE_LOG");
    FILE *f = fopen(log ? log : "ShellExecute.log", "a");
    if (f) {
        fprintf(f, "%s\t%s\t%s\t%s\n", op ? op : "", path, params ? params : "", d);
        fclose(f);
    }
    return 31; /* SE_ERR_NOASSOC */
}
