/*
 * Stand-in for the three gdi32.dll functions that UnicodeSubset.GetGlyphsetForFont calls
 * (SelectObject, GetFontUnicodeRanges, DeleteObject), for running the program under Mono,
 * where there is no gdi32.dll. Not part of the program: src/app.config maps gdi32.dll here.
 *
 * Under Mono, Graphics.GetHdc gives an opaque handle and Font.ToHfont gives libgdiplus's own
 * font object. SelectObject remembers which font each handle holds; GetFontUnicodeRanges asks
 * fontconfig which code points up to U+FFFF the font with that family and style covers and
 * writes them as a GLYPHSET; DeleteObject leaves the font alone, since libgdiplus owns it.
 */
#include <fontconfig/fontconfig.h>
#include <pthread.h>
#include <stdint.h>
#include <string.h>

/* libgdiplus */
extern int GdipGetFamily(void *font, void **family);
extern int GdipGetFamilyName(const void *family, uint16_t name[32], uint16_t language);
extern int GdipDeleteFontFamily(void *family);
extern int GdipGetFontStyle(void *font, int *style);

#define MAX_DCS 64
#define MAX_RANGES 16384

static struct { void *hdc; void *obj; } selected[MAX_DCS];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

void *SelectObject(void *hdc, void *obj)
{
    void *old = NULL;
    int i, free_slot = -1;

    pthread_mutex_lock(&lock);
    for (i = 0; i < MAX_DCS; i++) {
        if (selected[i].hdc == hdc && hdc != NULL)
            break;
        if (selected[i].hdc == NULL && free_slot < 0)
            free_slot = i;
    }
    if (i == MAX_DCS)
        i = free_slot;
    if (i >= 0) {
        old = selected[i].obj;
        selected[i].hdc = obj != NULL ? hdc : NULL;
        selected[i].obj = obj;
    }
    pthread_mutex_unlock(&lock);
    return old;
}

int DeleteObject(void *obj)
{
    return obj != NULL;
}

static void *font_of(void *hdc)
{
    void *font = NULL;
    int i;

    pthread_mutex_lock(&lock);
    for (i = 0; i < MAX_DCS; i++)
        if (selected[i].hdc == hdc && hdc != NULL)
            font = selected[i].obj;
    pthread_mutex_unlock(&lock);
    return font;
}

/* UTF-16 family name to UTF-8 for fontconfig. */
static void to_utf8(const uint16_t *in, char *out, size_t size)
{
    size_t n = 0;

    for (; *in != 0 && n + 4 < size; in++) {
        uint32_t c = *in;
        if (c >= 0xD800 && c <= 0xDBFF && in[1] >= 0xDC00 && in[1] <= 0xDFFF) {
            c = 0x10000 + ((c - 0xD800) << 10) + (in[1] - 0xDC00);
            in++;
        }
        if (c < 0x80) {
            out[n++] = (char)c;
        } else if (c < 0x800) {
            out[n++] = (char)(0xC0 | (c >> 6));
            out[n++] = (char)(0x80 | (c & 0x3F));
        } else if (c < 0x10000) {
            out[n++] = (char)(0xE0 | (c >> 12));
            out[n++] = (char)(0x80 | ((c >> 6) & 0x3F));
            out[n++] = (char)(0x80 | (c & 0x3F));
        } else {
            out[n++] = (char)(0xF0 | (c >> 18));
            out[n++] = (char)(0x80 | ((c >> 12) & 0x3F));
            out[n++] = (char)(0x80 | ((c >> 6) & 0x3F));
            out[n++] = (char)(0x80 | (c & 0x3F));
        }
    }
    out[n] = 0;
}

/* GLYPHSET: cbThis, flAccel, cGlyphsSupported, cRanges, then {WCHAR low; USHORT count} each. */
uint32_t GetFontUnicodeRanges(void *hdc, void *lpgs)
{
    static uint16_t ranges[MAX_RANGES][2];
    void *font = font_of(hdc), *family = NULL;
    uint16_t wname[32] = {0};
    char name[130];
    int style = 0;
    uint32_t count = 0, glyphs = 0, size, header[4];
    FcPattern *pattern, *match;
    FcCharSet *charset;
    FcChar32 map[FC_CHARSET_MAP_SIZE], next, base;
    FcResult result;

    if (font == NULL || GdipGetFamily(font, &family) != 0)
        return 0;
    GdipGetFamilyName(family, wname, 0);
    GdipDeleteFontFamily(family);
    GdipGetFontStyle(font, &style);
    to_utf8(wname, name, sizeof name);

    pattern = FcPatternCreate();
    FcPatternAddString(pattern, FC_FAMILY, (const FcChar8 *)name);
    FcPatternAddInteger(pattern, FC_WEIGHT, (style & 1) ? FC_WEIGHT_BOLD : FC_WEIGHT_REGULAR);
    FcPatternAddInteger(pattern, FC_SLANT, (style & 2) ? FC_SLANT_ITALIC : FC_SLANT_ROMAN);
    FcConfigSubstitute(NULL, pattern, FcMatchPattern);
    FcDefaultSubstitute(pattern);
    match = FcFontMatch(NULL, pattern, &result);
    FcPatternDestroy(pattern);
    if (match == NULL)
        return 0;

    pthread_mutex_lock(&lock);
    if (FcPatternGetCharSet(match, FC_CHARSET, 0, &charset) == FcResultMatch) {
        for (base = FcCharSetFirstPage(charset, map, &next);
             base != FC_CHARSET_DONE && base <= 0xFFFF;
             base = FcCharSetNextPage(charset, map, &next)) {
            uint32_t bit;
            for (bit = 0; bit < 256 && base + bit <= 0xFFFF; bit++) {
                uint32_t c = base + bit;
                if (!(map[bit >> 5] & (1u << (bit & 31))))
                    continue;
                if (count > 0 && ranges[count - 1][0] + ranges[count - 1][1] == c
                    && ranges[count - 1][1] < 0xFFFF) {
                    ranges[count - 1][1]++;
                } else if (count < MAX_RANGES) {
                    ranges[count][0] = (uint16_t)c;
                    ranges[count][1] = 1;
                    count++;
                } else {
                    continue;
                }
                glyphs++;
            }
        }
    }
    FcPatternDestroy(match);

    size = 16 + 4 * count;
    if (lpgs != NULL) {
        header[0] = size;
        header[1] = 0;
        header[2] = glyphs;
        header[3] = count;
        memcpy(lpgs, header, sizeof header);
        memcpy((char *)lpgs + 16, ranges, 4 * count);
    }
    pthread_mutex_unlock(&lock);
    return size;
}
