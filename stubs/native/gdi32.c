/* Stands in for Windows' gdi32.dll as 002_Project1 calls it (Lib "gdi32"; Mono maps gdi32 to
 * libgdiplus, so Camlink2.exe.config carries <dllmap dll="gdi32" target="libgdi32.so"/>).
 * The program draws its text with GDI+; these calls only keep GDI's bookkeeping: fonts made by
 * CreateFontIndirectA (handles that fit in 32 bits), the object and text alignment selected into
 * each device context, and DeleteObject. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

typedef struct { /* LOGFONT as Mono marshals the VB structure (face name as a char pointer) */
    int32_t lfHeight, lfWidth, lfEscapement, lfOrientation, lfWeight;
    uint8_t lfItalic, lfUnderline, lfStrikeOut, lfCharSet, lfOutPrecision, lfClipPrecision, lfQuality, lfPitchAndFamily;
    const char *lfFaceName;
} LOGFONTA;

#define NOBJ 1024
#define OBJBASE 0x00A00000
static struct { int used; LOGFONTA lf; char face[32]; } obj[NOBJ];
static struct { int32_t hdc, sel, align; } dc[256];

static int obj_index(int32_t h)
{
    int i = h - OBJBASE;
    return (i >= 0 && i < NOBJ && obj[i].used) ? i : -1;
}

static int dc_index(int32_t hdc)
{
    int i, f = -1;
    for (i = 0; i < 256; i++) {
        if (dc[i].hdc == hdc) return i;
        if (!dc[i].hdc && f < 0) f = i;
    }
    if (f >= 0) dc[f].hdc = hdc;
    return f;
}

int32_t CreateFontIndirectA(const LOGFONTA *lf)
{
    if (!lf) return 0;
    for (int i = 0; i < NOBJ; i++)
        if (!obj[i].used) {
            obj[i].used = 1;
            obj[i].lf = *lf;
            strncpy(obj[i].face, lf->lfFaceName ? lf->lfFaceName : "", 31);
            obj[i].face[31] = 0;
            obj[i].lf.lfFaceName = obj[i].face;
            return OBJBASE + i;
        }
    return 0;
}

/* returns the object selected before, 0 for none or when h is not a live object */
int32_t SelectObject(int32_t hdc, int32_t h)
{
    int d;
    if (!hdc || obj_index(h) < 0 || (d = dc_index(hdc)) < 0) return 0;
    int32_t old = dc[d].sel;
    dc[d].sel = h;
    return old;
}

int32_t DeleteObject(int32_t h)
{
    int i = obj_index(h);
    if (i < 0) return 0;
    obj[i].used = 0;
    for (int d = 0; d < 256; d++) if (dc[d].sel == h) dc[d].sel = 0;
    return 1;
}

/* returns the previous alignment (TA_LEFT|TA_TOP = 0 at first) */
int32_t SetTextAlign(int32_t hdc, int32_t flags)
{
    int d;
    if (!hdc || (d = dc_index(hdc)) < 0) return -1; /* GDI_ERROR */
    int32_t old = dc[d].align;
    dc[d].align = flags;
    return old;
}
