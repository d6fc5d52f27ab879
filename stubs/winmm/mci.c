/* Stand-in for winmm.dll's MCI string interface (mciSendStringA), part of libwinmm.so. A plain
 * MPEGVideo device that plays nothing: it keeps each alias's state, speed and clock, and
 * answers "status ... length/position" in milliseconds, the length read from the MP3 file's frame
 * headers. Commands: open "<file>" type MPEGVideo alias <a>, play <a> [from
 * <ms>], pause, resume, stop, close, status <a> length|position, setaudio <a> volume to <n>,
 * set <a> speed <n>. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_DUPLICATE_ALIAS 289
#define MCIERR_MISSING_PARAMETER 417
#define MAX_DEVICES 16

typedef struct {
    char alias[64];
    long length_ms;
    int playing, paused, open;
    long base_ms;        /* position when the clock was last set */
    double started;      /* seconds on the monotonic clock when playing began, or 0 */
    int speed;           /* 0..1000 */
} Device;

static Device devices[MAX_DEVICES];

static double now(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec + t.tv_nsec / 1e9;
}

/* Sums the duration of every MPEG audio Layer III frame after an ID3v2 tag. */
static long mp3_length_ms(FILE *f)
{
    static const int rates[3][3] = {{44100, 48000, 32000}, {22050, 24000, 16000}, {11025, 12000, 8000}};
    static const int kbps[2][15] = {{0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320},
                                    {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}};
    unsigned char h[10];
    double seconds = 0;
    long pos = 0;
    if (fread(h, 1, 10, f) == 10 && memcmp(h, "ID3", 3) == 0)
        pos = 10 + ((h[6] & 127) << 21 | (h[7] & 127) << 14 | (h[8] & 127) << 7 | (h[9] & 127));
    while (fseek(f, pos, SEEK_SET) == 0 && fread(h, 1, 4, f) == 4) {
        int ver = (h[1] >> 3) & 3, layer = (h[1] >> 1) & 3, br = h[2] >> 4, sr = (h[2] >> 2) & 3;
        if (h[0] != 0xFF || (h[1] & 0xE0) != 0xE0 || ver == 1 || layer != 1 || br == 0 || br == 15 || sr == 3) {
            pos++;   /* not a frame header: look for the next sync */
            continue;
        }
        int v = ver == 3 ? 0 : ver == 2 ? 1 : 2;   /* MPEG 1, 2, 2.5 */
        int rate = rates[v][sr], samples = v == 0 ? 1152 : 576;
        pos += samples / 8 * kbps[v == 0 ? 0 : 1][br] * 1000 / rate + ((h[2] >> 1) & 1);
        seconds += (double)samples / rate;
    }
    return (long)(seconds * 1000 + 0.5);
}

static Device *find(const char *alias)
{
    for (int i = 0; i < MAX_DEVICES; i++)
        if (devices[i].open && strcasecmp(devices[i].alias, alias) == 0) return &devices[i];
    return NULL;
}

static long position(Device *d)
{
    long p = d->base_ms;
    if (d->playing && !d->paused) p += (long)((now() - d->started) * 1000 * d->speed / 1000);
    if (p >= d->length_ms) {   /* reached the end: it stops there */
        p = d->base_ms = d->length_ms;
        d->playing = 0;
    }
    return p;
}

static void hold(Device *d)   /* stops the clock where it is */
{
    d->base_ms = position(d);
    d->started = now();
}

static int answer(char *ret, int cch, long value)
{
    if (ret && cch > 0) snprintf(ret, (size_t)cch, "%ld", value);
    return 0;
}

int mciSendStringA(const char *command, char *ret, int cch, int hwnd)
{
    char buf[2048], *w[16], *p = buf;
    int n = 0;
    (void)hwnd;
    if (ret && cch > 0) ret[0] = 0;
    snprintf(buf, sizeof buf, "%s", command ? command : "");
    while (n < 16) {   /* words, a quoted one kept whole */
        while (*p == ' ' || *p == '\t') p++;
        if (!*p) break;
        if (*p == '"') {
            w[n++] = ++p;
            while (*p && *p != '"') p++;
        } else {
            w[n++] = p;
            while (*p && *p != ' ' && *p != '\t') p++;
        }
        if (*p) *p++ = 0;
    }
    if (n < 2) return MCIERR_MISSING_PARAMETER;

    if (strcasecmp(w[0], "open") == 0) {
        const char *alias = w[1];
        for (int i = 2; i + 1 < n; i++)
            if (strcasecmp(w[i], "alias") == 0) alias = w[i + 1];
        if (find(alias)) return MCIERR_DUPLICATE_ALIAS;
        FILE *f = fopen(w[1], "rb");
        if (!f) return MCIERR_FILE_NOT_FOUND;
        for (int i = 0; i < MAX_DEVICES; i++) {
            Device *d = &devices[i];
            if (d->open) continue;
            memset(d, 0, sizeof *d);
            snprintf(d->alias, sizeof d->alias, "%s", alias);
            d->length_ms = mp3_length_ms(f);
            d->open = 1;
            d->speed = 1000;
            fclose(f);
            return 0;
        }
        fclose(f);
        return MCIERR_INVALID_DEVICE_NAME;
    }

    Device *d = find(w[1]);
    if (!d) return MCIERR_INVALID_DEVICE_NAME;
    if (strcasecmp(w[0], "play") == 0) {
        hold(d);
        if (n >= 4 && strcasecmp(w[2], "from") == 0) d->base_ms = atol(w[3]);
        d->playing = 1;
        d->paused = 0;
        d->started = now();
    } else if (strcasecmp(w[0], "pause") == 0) {
        hold(d);
        d->paused = d->playing;
    } else if (strcasecmp(w[0], "resume") == 0) {
        hold(d);
        d->paused = 0;
    } else if (strcasecmp(w[0], "stop") == 0) {
        hold(d);
        d->playing = d->paused = 0;
    } else if (strcasecmp(w[0], "close") == 0) {
        d->open = 0;
    } else if (strcasecmp(w[0], "status") == 0 && n >= 3) {
        if (strcasecmp(w[2], "length") == 0) return answer(ret, cch, d->length_ms);
        if (strcasecmp(w[2], "position") == 0) return answer(ret, cch, position(d));
        return MCIERR_UNRECOGNIZED_COMMAND;
    } else if (strcasecmp(w[0], "setaudio") == 0 && n >= 5 && strcasecmp(w[2], "volume") == 0) {
        /* nothing plays, so the volume changes nothing */
    } else if (strcasecmp(w[0], "set") == 0 && n >= 4 && strcasecmp(w[2], "speed") == 0) {
        hold(d);
        d->speed = atoi(w[3]);
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}
