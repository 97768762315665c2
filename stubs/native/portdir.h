/* Shared by the LANFunction and USBFunction stand-ins: the plotters reachable over one link are
 * the plain files in the folder $CAMLINK_PORT_DIR/<link> (LAN or USB), listed by name in sorted
 * order; bytes sent to a plotter are appended to its file, so a plot can be read back. A file
 * "<name>.in" beside it holds bytes the plotter sends back (read once, then emptied); such files
 * are not plotters, nor are "<name>.status" files (a LAN plotter's status record). Without
 * CAMLINK_PORT_DIR no plotter is reachable. */
#ifndef PORTDIR_H
#define PORTDIR_H
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

static __attribute__((unused)) int port_dir(const char *link, char *out, size_t n)
{
    const char *d = getenv("CAMLINK_PORT_DIR");
    if (!d) return 0;
    snprintf(out, n, "%s/%s", d, link);
    return 1;
}

static __attribute__((unused)) int is_port_file(const char *dir, const char *name)
{
    char p[4096];
    struct stat st;
    size_t l = strlen(name);
    if (name[0] == '.' || (l > 3 && !strcmp(name + l - 3, ".in")) || (l > 7 && !strcmp(name + l - 7, ".status"))) return 0;
    snprintf(p, sizeof p, "%s/%s", dir, name);
    return stat(p, &st) == 0 && !S_ISDIR(st.st_mode);
}

static __attribute__((unused)) int cmp_str(const void *a, const void *b) { return strcmp(*(char *const *)a, *(char *const *)b); }

/* the index-th (1-based) plotter name of the link into out; 0 when there is none */
static __attribute__((unused)) int port_name_at(const char *link, int index, char *out, size_t n)
{
    char dir[4096];
    char *names[512];
    int cnt = 0, ok = 0;
    struct dirent *e;
    DIR *d;
    if (index < 1 || !port_dir(link, dir, sizeof dir) || !(d = opendir(dir))) return 0;
    while ((e = readdir(d)) && cnt < 512)
        if (is_port_file(dir, e->d_name)) names[cnt++] = strdup(e->d_name);
    closedir(d);
    qsort(names, (size_t)cnt, sizeof names[0], cmp_str);
    if (index <= cnt) { snprintf(out, n, "%s", names[index - 1]); ok = 1; }
    while (cnt) free(names[--cnt]);
    return ok;
}

/* opens the named plotter's file for appending; NULL when no such plotter */
static __attribute__((unused)) FILE *port_open(const char *link, const char *name)
{
    char dir[4096], p[8192];
    if (!name || !*name || strchr(name, '/') || !port_dir(link, dir, sizeof dir) || !is_port_file(dir, name)) return NULL;
    snprintf(p, sizeof p, "%s/%s", dir, name);
    return fopen(p, "ab");
}

/* moves up to cap-1 bytes the plotter sent back (file <name>.in) into buf; returns the count */
static __attribute__((unused)) int port_reply(const char *link, const char *name, char *buf, int cap)
{
    char dir[4096], p[8192];
    int n = 0;
    FILE *f;
    if (cap < 1 || !port_dir(link, dir, sizeof dir)) return 0;
    snprintf(p, sizeof p, "%s/%s.in", dir, name);
    if ((f = fopen(p, "rb"))) {
        n = (int)fread(buf, 1, (size_t)cap - 1, f);
        fclose(f);
        if ((f = fopen(p, "wb"))) fclose(f);
    }
    buf[n] = 0;
    return n;
}
#endif
