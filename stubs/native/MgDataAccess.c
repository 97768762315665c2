/* Stands in for MgDataAccess.dll, the CAM geometry engine 002_Project1 calls (Lib "MgDataAccess"
 * in EditCutPreviewData.vb, MillingPlotModule.vb, PlotModule.vb). It works on the plot command
 * files the program writes (HP-GL: IN, PA, PR, PU, PD with coordinate lists, and arcs AA / AR as
 * chords; other commands are skipped): a document is the list of pen-down paths of such a file, in mm (plotter units times
 * the step size).
 * - Cut preview: MgImPLTToMIF reads a document; MgExCLSetCutPreviewMatrix gives the frame, which
 *   the next MgExCLMakeCutPreviewData fits the document into (kept for later documents until the
 *   frame is set again); the passes are the document's paths, with point count, direction
 *   (clockwise for a closed path of negative area) and closed flag.
 * - Milling: MgImCLToMIF reads or adds to a document, MgCLSetCutCondition keeps the cut
 *   conditions, MgExCLCreateHatching adds hatch lines inside the closed paths, and
 *   MgExCLMillingToMGL writes the paths as HP-GL, once per cut condition (JT tool, VS speed).
 *   Paths are written as drawn: no router offset, micro joints or optimisation.
 * - MgFreeTomboSort puts the registration-mark points in visiting order: nearest neighbour,
 *   starting from the point nearest the origin.
 * A non-zero result means failure. */
#include <math.h>
#include <stdint.h>
#include "winpath.h"

typedef struct { double rx, ry; } MgPOINT;
typedef struct { char cMIFToolName[64]; int16_t sMIFToolNum; } MgMIFTOOLINFO;
typedef struct { /* MillingPlotModule.MgMGLINFO as Mono marshals it */
    int16_t sApproximateType, sPlotterType, sCommandType;
    int32_t bMirror, bCutFrame, bOriginLock;
    double rRotate, rFrameMarginW, rFrameMarginH, rHorizontalMag, rVerticalMag, rHorizontalOrigin, rVertivalOrigin;
    int32_t bCutMark;
    double rMarkSize, rTileMargin;
    MgPOINT tPlotterOrigin, tPlotterMax;
    double rStepSize;
    int32_t bSort, bSortEach, bSheetFeed, bPrvMisCrct, bHeadMove;
    double rHeadMoveWidth, rHeadMoveHeight;
    int32_t bOriginUpdate, bOptimaize, bOptimaizeDirection, bMicroJoint;
    double rJointLength, rJointHeight;
    int32_t bPause, bHatching;
    double rHatchSpace;
    int32_t rHatchType, bHatchRemain, bDefault, bUseOutside;
    int16_t sJointNum;
    int32_t bMillingOptimization, bBeforeVacuumOn, bAfterVacuumOff;
    double rMaxDistance, rFlatness;
    int16_t sConditionPlot;
    uint8_t SelMediaName[256];
    int16_t sDefToolNo, sDefSpeed;
    double rDefSpeed;
    int16_t sDefPress;
    double rDefOffset;
    int16_t sToolType;
    double dDocDummyOffsetLeft, dDocDummyOffsetTop, dDocDummyOffsetBottom, dDocDummyOffsetRight;
    MgMIFTOOLINFO tMIFToolList[30];
    int32_t bIdCutDummyOn, bManualTomboSerch;
    double rManualTomboRotate, rManualTomboScaleX, rManualTomboScaleY, rManualTomboOriginX, rManualTomboOriginY;
    int32_t bRepeatCreasingTool;
} MgMGLINFO;
typedef struct { /* MillingPlotModule.MgCLCUTCONDITION */
    uint8_t sToolNo[32];
    int32_t bValidSpeed;
    double rThickness, rSpeed;
    int32_t bCutDirection, bValidRpm, bValidZAjust, bValidZSpeed, bValidRouter;
    int16_t sRpm;
    double rZAdjustment;
    int16_t sZSpeed;
    double rRouterOffset;
    int16_t sUnit;
} MgCLCUTCONDITION;
typedef struct { int32_t number; double point[3999]; } MgPOINTINFO; /* PlotModule.16.vb */

typedef struct { int n, cap; double *xy; } Path;
typedef struct { int used, n, cap; Path *p; double step; } Doc;

#define NDOC 64
static Doc docs[NDOC];
static int last_doc = -1;

static void doc_clear(Doc *d)
{
    for (int i = 0; i < d->n; i++) free(d->p[i].xy);
    free(d->p);
    memset(d, 0, sizeof *d);
}

static Doc *doc_get(int16_t idx) { return (idx >= 1 && idx <= NDOC && docs[idx - 1].used) ? &docs[idx - 1] : NULL; }

/* a new document; the oldest one is dropped when all slots are taken */
static int16_t doc_new(double step)
{
    last_doc = (last_doc + 1) % NDOC;
    doc_clear(&docs[last_doc]);
    docs[last_doc].used = 1;
    docs[last_doc].step = step;
    return (int16_t)(last_doc + 1);
}

static Path *path_new(Doc *d)
{
    if (d->n == d->cap) d->p = realloc(d->p, sizeof(Path) * (size_t)(d->cap = d->cap ? d->cap * 2 : 16));
    memset(&d->p[d->n], 0, sizeof(Path));
    return &d->p[d->n++];
}

static void path_add(Path *p, double x, double y)
{
    if (p->n == p->cap) p->xy = realloc(p->xy, sizeof(double) * 2 * (size_t)(p->cap = p->cap ? p->cap * 2 : 16));
    p->xy[2 * p->n] = x;
    p->xy[2 * p->n + 1] = y;
    p->n++;
}

/* reads the pen-down paths of an HP-GL file into d; 0 on success */
static int read_plt(const char *file, Doc *d)
{
    char path[4096];
    win_path(file, path, sizeof path);
    FILE *f = fopen(path, "rb");
    if (!f) return 1;
    double x = 0, y = 0, s = d->step;
    int down = 0, absolute = 1, pi = -1; /* pi: index of the path being drawn */
    int c = fgetc(f);
    while (c != EOF) {
        if (!isalpha(c)) { c = fgetc(f); continue; }
        int c2 = fgetc(f);
        if (c2 == EOF) break;
        char cmd[3] = { (char)toupper(c), (char)toupper(c2), 0 };
        if (!strcmp(cmd, "LB")) { /* label text runs to ETX */
            while ((c = fgetc(f)) != EOF && c != 3) ;
            continue;
        }
        char par[4096];
        size_t n = 0;
        while ((c = fgetc(f)) != EOF && c != ';' && !isalpha(c))
            if (n < sizeof par - 1) par[n++] = (char)c;
        par[n] = 0;
        int pen = !strcmp(cmd, "PU") ? 0 : !strcmp(cmd, "PD") ? 1 : -1;
        if (!strcmp(cmd, "IN")) { down = 0; absolute = 1; x = y = 0; pi = -1; continue; }
        if (!strcmp(cmd, "AA") || !strcmp(cmd, "AR")) { /* arc: centre, sweep in degrees (CCW > 0), chord angle */
            double a[4] = { 0, 0, 0, 5 };
            char *p = par, *e;
            int k = 0;
            for (; k < 4; k++) {
                while (*p == ',' || isspace((unsigned char)*p)) p++;
                a[k] = strtod(p, &e);
                if (e == p) break;
                p = e;
            }
            if (k < 3) continue;
            double cx = cmd[1] == 'A' ? a[0] : x + a[0], cy = cmd[1] == 'A' ? a[1] : y + a[1];
            double r = hypot(x - cx, y - cy), t0 = atan2(y - cy, x - cx);
            double chord = fabs(a[3]) >= 0.5 && fabs(a[3]) <= 180 ? fabs(a[3]) : 5;
            int steps = (int)ceil(fabs(a[2]) / chord);
            if (steps < 1) steps = 1;
            if (steps > 100000) steps = 100000;
            for (int j = 1; j <= steps; j++) {
                double t = t0 + a[2] * M_PI / 180 * j / steps;
                x = cx + r * cos(t);
                y = cy + r * sin(t);
                if (down) {
                    if (pi < 0) { pi = d->n; path_add(path_new(d), x * s, y * s); }
                    else path_add(&d->p[pi], x * s, y * s);
                }
            }
            continue;
        }
        if (!strcmp(cmd, "PA")) absolute = 1;
        else if (!strcmp(cmd, "PR")) absolute = 0;
        else if (pen < 0) continue;
        if (pen == 0) { down = 0; pi = -1; }
        if (pen == 1) {
            down = 1;
            if (pi < 0) { pi = d->n; path_add(path_new(d), x * s, y * s); }
        }
        char *p = par, *e;
        double v[2];
        int k = 0;
        for (;;) {
            while (*p == ',' || isspace((unsigned char)*p)) p++;
            double num = strtod(p, &e);
            if (e == p) break;
            p = e;
            v[k++] = num;
            if (k < 2) continue;
            k = 0;
            x = absolute ? v[0] : x + v[0];
            y = absolute ? v[1] : y + v[1];
            if (down) {
                if (pi < 0) { pi = d->n; path_add(path_new(d), x * s, y * s); }
                else path_add(&d->p[pi], x * s, y * s);
            }
        }
    }
    fclose(f);
    return 0;
}

static int16_t import(const char *file, int16_t add, int16_t *doc, const double *step)
{
    double s = (step && *step > 0) ? *step : 0.025;
    Doc *d = add == 1 && doc ? doc_get(*doc) : NULL;
    int16_t idx = d ? *doc : doc_new(s);
    if (!d) d = doc_get(idx);
    if (read_plt(file, d)) {
        if (!(add == 1 && doc && doc_get(*doc))) doc_clear(d);
        return 1;
    }
    if (doc) *doc = idx;
    return 0;
}

uint64_t MgImPLTToMIF(const char *file, int16_t attr, int16_t *doc, double *step)
{
    return import(file, attr, doc, step);
}

uint64_t MgImCLToMIF(const char *file, int16_t attr, int16_t *doc, double *step, const char *layer)
{
    (void)layer;
    return import(file, attr, doc, step);
}

/* ---- cut preview ---- */
#define MAX_PREVIEW_POINTS 1000000
static struct { int16_t origin; double w, h, scale, ox, oy; int pending, set; } mat;
static struct { int n; int64_t *count; int32_t *cw, *closed; } pass;
static MgPOINT *pts;
static int npts;

uint64_t MgExCLInitializeCutPreviewData(void)
{
    free(pass.count); free(pass.cw); free(pass.closed); free(pts);
    memset(&pass, 0, sizeof pass);
    pts = NULL;
    npts = 0;
    return 0;
}

/* the documents hold straight segments only, which are already their own Bezier form */
uint64_t MgExCLConvertToBezierArt(void) { return 0; }

uint64_t MgExCLSetCutPreviewMatrix(int16_t origin, double w, double h)
{
    if (w <= 0 || h <= 0) return 1;
    mat.origin = origin; mat.w = w; mat.h = h;
    mat.pending = 1;
    return 0;
}

uint64_t MgExCLMakeCutPreviewData(int16_t idx)
{
    Doc *d = doc_get(idx);
    if (!d) return 1;
    MgExCLInitializeCutPreviewData();
    if (mat.pending) { /* fit the document into the frame (90 %), centred */
        double x0 = HUGE_VAL, y0 = HUGE_VAL, x1 = -HUGE_VAL, y1 = -HUGE_VAL;
        for (int i = 0; i < d->n; i++)
            for (int j = 0; j < d->p[i].n; j++) {
                double x = d->p[i].xy[2 * j], y = d->p[i].xy[2 * j + 1];
                if (x < x0) x0 = x;
                if (x > x1) x1 = x;
                if (y < y0) y0 = y;
                if (y > y1) y1 = y;
            }
        if (x0 > x1) x0 = x1 = y0 = y1 = 0;
        double sx = x1 > x0 ? mat.w * 0.9 / (x1 - x0) : HUGE_VAL, sy = y1 > y0 ? mat.h * 0.9 / (y1 - y0) : HUGE_VAL;
        mat.scale = sx < sy ? sx : sy;
        if (!isfinite(mat.scale)) mat.scale = 1;
        mat.ox = (x0 + x1) / 2;
        mat.oy = (y0 + y1) / 2;
        mat.pending = 0;
        mat.set = 1;
    } else if (!mat.set) { /* no frame given yet: plain mm, origin at the top left */
        mat.scale = 1;
        mat.origin = 2;
    }
    int flipx = mat.origin == 1 || mat.origin == 3, flipy = mat.origin == 0 || mat.origin == 1;
    pass.n = d->n;
    pass.count = calloc((size_t)d->n + 1, sizeof *pass.count);
    pass.cw = calloc((size_t)d->n + 1, sizeof *pass.cw);
    pass.closed = calloc((size_t)d->n + 1, sizeof *pass.closed);
    for (int i = 0; i < d->n; i++) npts += d->p[i].n;
    if (npts > MAX_PREVIEW_POINTS) return 0; /* reported by the count call */
    pts = malloc(sizeof(MgPOINT) * ((size_t)npts + 1));
    double tol = d->step > 0 ? d->step / 2 : 1e-6;
    for (int i = 0, k = 0; i < d->n; i++) {
        Path *p = &d->p[i];
        double area = 0;
        for (int j = 0; j < p->n; j++, k++) {
            double x = p->xy[2 * j], y = p->xy[2 * j + 1];
            pts[k].rx = mat.w / 2 + (flipx ? -1 : 1) * (x - mat.ox) * mat.scale;
            pts[k].ry = mat.h / 2 + (flipy ? -1 : 1) * (y - mat.oy) * mat.scale;
            if (j) area += p->xy[2 * j - 2] * y - x * p->xy[2 * j - 1];
        }
        pass.count[i] = p->n;
        pass.closed[i] = p->n > 2 && fabs(p->xy[0] - p->xy[2 * p->n - 2]) <= tol && fabs(p->xy[1] - p->xy[2 * p->n - 1]) <= tol;
        pass.cw[i] = pass.closed[i] && area < 0;
    }
    return 0;
}

uint64_t MgExCLGetCutPreviewDataCount(int32_t *paths, int32_t *points)
{
    *paths = pass.n;
    *points = npts > MAX_PREVIEW_POINTS ? -1 : npts;
    return 0;
}

uint64_t MgExCLGetCutPreviewPointData(MgPOINT *out)
{
    if (!pts || !out) return 1;
    memcpy(out, pts, sizeof(MgPOINT) * (size_t)npts);
    return 0;
}

uint64_t MgExCLGetCutPreviewDataPerPass(int32_t i, int64_t *count, int32_t *cw, int32_t *closed, int16_t *vcut)
{
    *vcut = 0; /* plot commands carry no V-cut marking */
    if (i < 0 || i >= pass.n) { *count = 0; *cw = *closed = 0; return 1; }
    *count = pass.count[i];
    *cw = pass.cw[i];
    *closed = pass.closed[i];
    return 0;
}

/* ---- milling ---- */
static MgCLCUTCONDITION *cond;
static int ncond;

uint64_t MgCLSetCutCondition(const char *media, const MgCLCUTCONDITION *c, int32_t n)
{
    (void)media;
    if (!c || n <= 0) return 1;
    free(cond);
    cond = malloc(sizeof *cond * (size_t)n);
    memcpy(cond, c, sizeof *cond * (size_t)n);
    ncond = n;
    return 0;
}

static int cmp_dbl(const void *a, const void *b)
{
    double x = *(const double *)a, y = *(const double *)b;
    return x < y ? -1 : x > y;
}

/* horizontal hatch lines rHatchSpace apart inside the closed paths (even-odd rule) */
uint32_t MgExCLCreateHatching(int16_t idx, MgMGLINFO info)
{
    Doc *d = doc_get(idx);
    double sp = info.rHatchSpace, y0 = HUGE_VAL, y1 = -HUGE_VAL, tol = d && d->step > 0 ? d->step / 2 : 1e-6;
    if (!d || sp <= 0) return 1;
    int np = d->n, cap = 64, row = 0;
    char *closed = calloc((size_t)np + 1, 1);
    double *xs = malloc(sizeof(double) * (size_t)cap);
    for (int i = 0; i < np; i++) {
        Path *p = &d->p[i];
        closed[i] = p->n > 2 && fabs(p->xy[0] - p->xy[2 * p->n - 2]) <= tol && fabs(p->xy[1] - p->xy[2 * p->n - 1]) <= tol;
        for (int j = 0; closed[i] && j < p->n; j++) {
            if (p->xy[2 * j + 1] < y0) y0 = p->xy[2 * j + 1];
            if (p->xy[2 * j + 1] > y1) y1 = p->xy[2 * j + 1];
        }
    }
    for (double y = y0 + sp / 2; y < y1 && (y1 - y0) / sp < 100000; y += sp, row++) {
        int nx = 0;
        for (int i = 0; i < np; i++) {
            Path *p = &d->p[i];
            for (int j = 1; closed[i] && j < p->n; j++) {
                double ax = p->xy[2 * j - 2], ay = p->xy[2 * j - 1], bx = p->xy[2 * j], by = p->xy[2 * j + 1];
                if ((ay <= y) == (by <= y)) continue;
                if (nx == cap) xs = realloc(xs, sizeof(double) * (size_t)(cap *= 2));
                xs[nx++] = ax + (y - ay) * (bx - ax) / (by - ay);
            }
        }
        qsort(xs, (size_t)nx, sizeof(double), cmp_dbl);
        for (int k = 0; k + 1 < nx; k += 2) { /* every other row runs back, so the tool zigzags */
            int a = row % 2 ? nx - 1 - k : k, b = row % 2 ? nx - 2 - k : k + 1;
            Path *h = path_new(d);
            path_add(h, xs[a], y);
            path_add(h, xs[b], y);
        }
    }
    free(xs);
    free(closed);
    return 0;
}

uint64_t MgExCLMillingToMGL(const char *file, int16_t idx, MgMGLINFO info)
{
    char path[4096];
    Doc *d = doc_get(idx);
    double s = info.rStepSize > 0 ? info.rStepSize : (d ? d->step : 0);
    if (!d || s <= 0) return 1;
    win_path(file, path, sizeof path);
    FILE *f = fopen(path, "wb");
    if (!f) return 1;
    for (int c = 0; c < (ncond ? ncond : 1); c++) {
        if (ncond) {
            char tool[33];
            memcpy(tool, cond[c].sToolNo, 32);
            tool[32] = 0;
            if (tool[0]) fprintf(f, "JT%s;", tool);
            if (cond[c].bValidSpeed) fprintf(f, "VS%g;", cond[c].rSpeed);
        }
        for (int i = 0; i < d->n; i++)
            for (int j = 0; j < d->p[i].n || j < 2; j++) { /* a single point is a plunge: PU then PD there */
                int k = j < d->p[i].n ? j : 0;
                fprintf(f, "%s%ld,%ld;", j ? "PD" : "PU", lround(d->p[i].xy[2 * k] / s), lround(d->p[i].xy[2 * k + 1] / s));
            }
        fprintf(f, "PU;");
    }
    return fclose(f) ? 1 : 0;
}

/* ---- registration marks ---- */
uint64_t MgFreeTomboSort(const MgPOINTINFO *in, MgPOINTINFO *out)
{
    if (!in || !out || in->number < 0 || in->number > 3999 / 2) return 1;
    int n = in->number;
    char *done = calloc((size_t)n + 1, 1);
    double cx = 0, cy = 0;
    for (int k = 0; k < n; k++) {
        int best = -1;
        double bd = HUGE_VAL;
        for (int i = 0; i < n; i++) {
            double dx = in->point[2 * i] - cx, dy = in->point[2 * i + 1] - cy, dd = dx * dx + dy * dy;
            if (!done[i] && dd < bd) { bd = dd; best = i; }
        }
        done[best] = 1;
        out->point[2 * k] = cx = in->point[2 * best];
        out->point[2 * k + 1] = cy = in->point[2 * best + 1];
    }
    out->number = n;
    free(done);
    return 0;
}
