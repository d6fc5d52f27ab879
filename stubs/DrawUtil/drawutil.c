/* Stand-in for DrawUtil.DLL (loaded by Mono as libDrawUtil.DLL.so): draws into one bitmap in memory
 * and BMP_Show puts it on the X11 window whose id it is given (under Mono's X11 driver a control's
 * Handle is its window id). Text is drawn with FreeType in the font fontconfig finds for the name.
 * Colours are VB RGB values: red in the low byte. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <fontconfig/fontconfig.h>
#include <ft2build.h>
#include FT_FREETYPE_H
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static uint32_t *bmp;
static int bw, bh;

static uint32_t pixel(int32_t c)
{
    return (c & 0xFF) << 16 | (c & 0xFF00) | (c >> 16 & 0xFF);
}

static void put(int x, int y, uint32_t p)
{
    if (bmp && x >= 0 && y >= 0 && x < bw && y < bh)
        bmp[y * bw + x] = p;
}

/* One bitmap of Width x Height; the pixel depth asked for does not change how it is kept. */
void BMP_Init(int32_t w, int32_t h, int32_t bits)
{
    free(bmp);
    bw = w > 0 ? w : 0;
    bh = h > 0 ? h : 0;
    bmp = calloc((size_t)bw * bh + 1, sizeof(uint32_t));
}

void BMP_End(void)
{
    free(bmp);
    bmp = NULL;
    bw = bh = 0;
}

void BMP_Fill(int32_t c)
{
    for (int i = 0; i < bw * bh; i++)
        bmp[i] = pixel(c);
}

void BMP_Line(int32_t x1, int32_t y1, int32_t x2, int32_t y2, int32_t c)
{
    int dx = abs(x2 - x1), dy = -abs(y2 - y1), sx = x1 < x2 ? 1 : -1, sy = y1 < y2 ? 1 : -1, e = dx + dy;
    for (;;) {
        put(x1, y1, pixel(c));
        if (x1 == x2 && y1 == y2)
            break;
        int e2 = 2 * e;
        if (e2 >= dy) { e += dy; x1 += sx; }
        if (e2 <= dx) { e += dx; y1 += sy; }
    }
}

void BMP_CircleFilled(int32_t x, int32_t y, int32_t r, int32_t c)
{
    for (int dy = -r; dy <= r; dy++)
        for (int dx = -r; dx <= r; dx++)
            if (dx * dx + dy * dy <= r * r)
                put(x + dx, y + dy, pixel(c));
}

static FT_Library ft;
static FT_Face face;
static char face_name[256];

/* Text with its top-left corner at x, y, fontH pixels high. */
void BMP_TextOut(int32_t x, int32_t y, int32_t fontH, int32_t c, const char *fontName, const char *text)
{
    if (!face || strcmp(face_name, fontName)) {
        FcPattern *pat = FcNameParse((const FcChar8 *)fontName), *match;
        FcResult res;
        FcChar8 *file;
        FcConfigSubstitute(NULL, pat, FcMatchPattern);
        FcDefaultSubstitute(pat);
        match = FcFontMatch(NULL, pat, &res);
        if (!ft)
            FT_Init_FreeType(&ft);
        if (face)
            FT_Done_Face(face);
        face = NULL;
        if (match && FcPatternGetString(match, FC_FILE, 0, &file) == FcResultMatch)
            FT_New_Face(ft, (const char *)file, 0, &face);
        FcPatternDestroy(pat);
        if (match)
            FcPatternDestroy(match);
        snprintf(face_name, sizeof face_name, "%s", fontName);
        if (!face)
            return;
    }
    FT_Set_Pixel_Sizes(face, 0, fontH);
    int pen = x, base = y + (int)(face->size->metrics.ascender >> 6);
    uint32_t p = pixel(c);
    for (const unsigned char *s = (const unsigned char *)text; *s; s++) {
        if (FT_Load_Char(face, *s, FT_LOAD_RENDER))
            continue;
        FT_GlyphSlot g = face->glyph;
        for (unsigned r = 0; r < g->bitmap.rows; r++)
            for (unsigned k = 0; k < g->bitmap.width; k++)
                if (g->bitmap.buffer[r * g->bitmap.pitch + k] >= 128)
                    put(pen + g->bitmap_left + k, base - g->bitmap_top + r, p);
        pen += g->advance.x >> 6;
    }
}

static Display *dpy;

/* Copies the bitmap to the window's top-left corner. */
void BMP_Show(int32_t window)
{
    if (!bmp || !bw || !bh || !window)
        return;
    if (!dpy && !(dpy = XOpenDisplay(NULL)))
        return;
    int scr = DefaultScreen(dpy);
    XImage *img = XCreateImage(dpy, DefaultVisual(dpy, scr), DefaultDepth(dpy, scr), ZPixmap, 0, (char *)bmp, bw, bh, 32, 0);
    GC gc = XCreateGC(dpy, (Window)(uint32_t)window, 0, NULL);
    XPutImage(dpy, (Window)(uint32_t)window, gc, img, 0, 0, 0, 0, bw, bh);
    XFreeGC(dpy, gc);
    img->data = NULL;
    XDestroyImage(img);
    XFlush(dpy);
}
