/* Stand-in for winmm.dll (loaded by Mono as libwinmm.so). A plain sound device: it plays nothing.
 * Wave output takes each written buffer, holds it for its playing time, marks it done and calls the
 * caller's callback with MM_WOM_DONE. WINMM_WAVEOUT_FILE names a file that receives the bytes of
 * every played buffer (raw PCM in the opened format). Wave input fills each added buffer after its
 * recording time from what WINMM_WAVEIN names: "tone:HZ" (a sine at half scale) or a PCM .wav file
 * (played in a loop); silence otherwise. Multimedia timers run on their own threads. Each callback
 * runs on a thread of its own that ends with it: Mono waits at shutdown for every thread that has
 * run managed code, so the device and timer threads never run any. The mixer is
 * a plain one: a speakers line (volume, mute, peak meter of the last played buffer) with wave and
 * line-in sources, and a recording line (source select) with microphone, CD and line-in sources.
 * Structure layouts follow the callers' declarations (64-bit Mono). */
#include <pthread.h>
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define MMSYSERR_NOERROR 0
#define MMSYSERR_BADDEVICEID 2
#define MMSYSERR_INVALHANDLE 5
#define MMSYSERR_NOMEM 7
#define MMSYSERR_INVALPARAM 11
#define WAVERR_BADFORMAT 32
#define WAVERR_STILLPLAYING 33
#define WAVERR_UNPREPARED 34
#define WAVE_FORMAT_QUERY 1
#define MM_WOM_DONE 0x3BD
#define MM_WIM_DATA 0x3C0
#define WHDR_DONE 1
#define WHDR_PREPARED 2
#define WHDR_INQUEUE 0x10

typedef struct {
    int16_t wFormatTag, nChannels;
    int32_t nSamplesPerSec, nAvgBytesPerSec;
    int16_t nBlockAlign, wBitsPerSample, cbSize;
} WAVEFORMATEX;

typedef struct {
    char *lpData;
    int32_t dwBufferLength, dwBytesRecorded, dwUser, dwFlags, dwLoops;
    void *lpNext;
    int32_t reserved;
} WAVEHDR;

typedef void (*WaveProc)(intptr_t h, int32_t msg, int32_t user, WAVEHDR *hdr, int32_t p2);
typedef void (*TimeProc)(int32_t id, int32_t msg, int32_t user, int32_t dw1, int32_t dw2);

typedef struct {
    WaveProc wave;              /* else time */
    TimeProc time;
    intptr_t h;
    int32_t msg, user;
    WAVEHDR *hdr;
    pthread_t *self;            /* set to the calling thread while it runs */
} Call;

static void *call_thread(void *arg)
{
    Call *c = arg;
    *c->self = pthread_self();
    if (c->wave)
        c->wave(c->h, c->msg, c->user, c->hdr, 0);
    else
        c->time((int32_t)c->h, c->msg, c->user, 0, 0);
    return NULL;
}

/* Runs the callback on a new thread and waits until it ends. */
static void call_apart(Call c)
{
    pthread_t th;
    if (pthread_create(&th, NULL, call_thread, &c) == 0)
        pthread_join(th, NULL);
    *c.self = 0;
}

#define QMAX 64
#define NDEV 16

typedef struct {
    int used, in, stop, paused, gen, playing;
    pthread_mutex_t mu;
    pthread_cond_t cv;
    pthread_t th, caller;
    WaveProc cb;
    int32_t user;
    WAVEFORMATEX fmt;
    WAVEHDR q[QMAX];
    int qh, qn;
    long long bytes;            /* bytes played since open or reset */
    struct timespec start;      /* when the head buffer began to play */
    FILE *out;
    double tone;                /* input: tone frequency, 0 = none */
    int16_t *src;               /* input: .wav frames, interleaved */
    int src_ch, src_rate;
    long long src_frames, rec; /* input: frames recorded so far */
} Dev;

static Dev devs[NDEV];
static volatile int32_t last_peak;     /* peak of the last played buffer, for the mixer's meter */
static pthread_mutex_t table_mu = PTHREAD_MUTEX_INITIALIZER;

static long long now_ns(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1000000000LL + t.tv_nsec;
}

static struct timespec to_ts(long long ns)
{
    struct timespec t = { ns / 1000000000LL, ns % 1000000000LL };
    return t;
}

static Dev *dev_of(intptr_t h)
{
    return (h >= 1 && h <= NDEV && devs[h - 1].used) ? &devs[h - 1] : NULL;
}

static int32_t le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (int32_t)p[3] << 24; }

/* Reads the frames of a PCM .wav file (8 or 16 bit) as 16-bit samples. */
static void load_wav(Dev *d, const char *path)
{
    FILE *f = fopen(path, "rb");
    if (!f)
        return;
    unsigned char hd[12], ck[8], fmt[16];
    int bits = 0;
    if (fread(hd, 1, 12, f) == 12 && !memcmp(hd, "RIFF", 4) && !memcmp(hd + 8, "WAVE", 4)) {
        while (fread(ck, 1, 8, f) == 8) {
            long n = le32(ck + 4);
            if (!memcmp(ck, "fmt ", 4) && n >= 16 && fread(fmt, 1, 16, f) == 16) {
                d->src_ch = fmt[2] | fmt[3] << 8;
                d->src_rate = le32(fmt + 4);
                bits = fmt[14];
                fseek(f, n - 16 + (n & 1), SEEK_CUR);
            } else if (!memcmp(ck, "data", 4) && d->src_ch > 0 && (bits == 8 || bits == 16)) {
                long count = n / (bits / 8);
                unsigned char *raw = malloc(n);
                d->src = malloc(count * sizeof(int16_t));
                if (raw && d->src && fread(raw, 1, n, f) == (size_t)n) {
                    for (long k = 0; k < count; k++)
                        d->src[k] = bits == 16 ? (int16_t)(raw[2 * k] | raw[2 * k + 1] << 8) : (raw[k] - 128) << 8;
                    d->src_frames = count / d->src_ch;
                }
                free(raw);
                break;
            } else
                fseek(f, n + (n & 1), SEEK_CUR);
        }
    }
    fclose(f);
}

/* Fills an input buffer in the opened format from the tone or the .wav frames (looped). */
static void record(Dev *d, WAVEHDR *h)
{
    int ch = d->fmt.nChannels, bytes = d->fmt.wBitsPerSample / 8;
    long frames = h->dwBufferLength / d->fmt.nBlockAlign;
    for (long k = 0; k < frames; k++, d->rec++) {
        for (int c = 0; c < ch; c++) {
            double v = 0;
            if (d->tone > 0)
                v = 16383 * sin(2 * M_PI * d->tone * d->rec / d->fmt.nSamplesPerSec);
            else if (d->src_frames > 0) {
                long long fr = d->rec * d->src_rate / d->fmt.nSamplesPerSec % d->src_frames;
                v = d->src[fr * d->src_ch + (c < d->src_ch ? c : 0)];
            }
            char *p = h->lpData + (k * ch + c) * bytes;
            if (bytes == 2)
                *(int16_t *)p = (int16_t)v;
            else
                *(uint8_t *)p = (uint8_t)((int)v / 256 + 128);
        }
    }
    h->dwBytesRecorded = frames * d->fmt.nBlockAlign;
}

/* Plays (or records) the queue: each buffer lasts its length at the format's byte rate. */
static void *dev_thread(void *arg)
{
    Dev *d = arg;
    intptr_t h = d - devs + 1;
    pthread_mutex_lock(&d->mu);
    while (!d->stop) {
        if (d->qn == 0 || d->paused) {
            pthread_cond_wait(&d->cv, &d->mu);
            continue;
        }
        int gen = d->gen;
        WAVEHDR *head = &d->q[d->qh];
        long long t0 = now_ns();
        long long end = t0 + (long long)head->dwBufferLength * 1000000000LL / d->fmt.nAvgBytesPerSec;
        d->start = to_ts(t0);
        d->playing = 1;
        while (!d->stop && d->gen == gen && now_ns() < end) {
            struct timespec ts = to_ts(end);
            pthread_cond_timedwait(&d->cv, &d->mu, &ts);
        }
        d->playing = 0;
        if (d->stop || d->gen != gen)
            continue;
        WAVEHDR done = *head;
        d->qh = (d->qh + 1) % QMAX;
        d->qn--;
        d->bytes += done.dwBufferLength;
        if (!d->in) {
            int32_t peak = 0;
            for (int k = 0; k + 1 < done.dwBufferLength; k += 2) {
                int v = d->fmt.wBitsPerSample == 16 ? abs(*(int16_t *)(done.lpData + k)) : abs(((uint8_t)done.lpData[k] - 128) * 256);
                if (v > peak)
                    peak = v;
            }
            last_peak = peak > 32767 ? 32767 : peak;
        }
        if (d->in)
            record(d, &done);
        else if (d->out) {
            fwrite(done.lpData, 1, done.dwBufferLength, d->out);
            fflush(d->out);
        }
        done.dwFlags = (done.dwFlags & ~WHDR_INQUEUE) | WHDR_DONE;
        pthread_mutex_unlock(&d->mu);
        if (d->cb)
            call_apart((Call){ d->cb, NULL, h, d->in ? MM_WIM_DATA : MM_WOM_DONE, d->user, &done, &d->caller });
        pthread_mutex_lock(&d->mu);
    }
    pthread_mutex_unlock(&d->mu);
    return NULL;
}

int32_t waveOutGetNumDevs(void) { return 1; }

static int32_t dev_open(int in, intptr_t *phwo, int32_t device, WAVEFORMATEX *fmt, WaveProc cb, int32_t user, int32_t flags)
{
    if (device != 0 && device != -1)
        return MMSYSERR_BADDEVICEID;
    if (!fmt || fmt->wFormatTag != 1 || (fmt->wBitsPerSample != 8 && fmt->wBitsPerSample != 16) ||
        fmt->nChannels < 1 || fmt->nChannels > 2 || fmt->nSamplesPerSec <= 0 || fmt->nAvgBytesPerSec <= 0)
        return WAVERR_BADFORMAT;
    if (flags & WAVE_FORMAT_QUERY)
        return MMSYSERR_NOERROR;
    pthread_mutex_lock(&table_mu);
    int i = 0;
    while (i < NDEV && devs[i].used)
        i++;
    if (i == NDEV) {
        pthread_mutex_unlock(&table_mu);
        return MMSYSERR_NOMEM;
    }
    Dev *d = &devs[i];
    memset(d, 0, sizeof *d);
    d->used = 1;
    pthread_mutex_unlock(&table_mu);
    pthread_condattr_t ca;
    pthread_condattr_init(&ca);
    pthread_condattr_setclock(&ca, CLOCK_MONOTONIC);
    pthread_cond_init(&d->cv, &ca);
    pthread_mutex_init(&d->mu, NULL);
    d->fmt = *fmt;
    d->cb = (flags & 0x70000) == 0x30000 ? cb : NULL;
    d->user = user;
    d->in = in;
    d->paused = in;             /* input records from waveInStart on */
    const char *path = getenv(in ? "WINMM_WAVEIN" : "WINMM_WAVEOUT_FILE");
    if (path && *path && !in)
        d->out = fopen(path, "ab");
    else if (path && *path && !strncmp(path, "tone:", 5))
        d->tone = atof(path + 5);
    else if (path && *path)
        load_wav(d, path);
    pthread_create(&d->th, NULL, dev_thread, d);
    *phwo = i + 1;
    return MMSYSERR_NOERROR;
}

int32_t waveOutOpen(intptr_t *phwo, int32_t device, WAVEFORMATEX *fmt, WaveProc cb, int32_t user, int32_t flags)
{
    return dev_open(0, phwo, device, fmt, cb, user, flags);
}

int32_t waveOutPrepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size)
{
    if (!dev_of(h))
        return MMSYSERR_INVALHANDLE;
    if (!hdr)
        return MMSYSERR_INVALPARAM;
    hdr->dwFlags = (hdr->dwFlags & ~WHDR_DONE) | WHDR_PREPARED;
    return MMSYSERR_NOERROR;
}

static int queued(Dev *d, char *data)
{
    for (int k = 0; k < d->qn; k++)
        if (d->q[(d->qh + k) % QMAX].lpData == data)
            return 1;
    return 0;
}

int32_t waveOutUnprepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&d->mu);
    int busy = queued(d, hdr->lpData);
    pthread_mutex_unlock(&d->mu);
    if (busy)
        return WAVERR_STILLPLAYING;
    hdr->dwFlags &= ~WHDR_PREPARED;
    return MMSYSERR_NOERROR;
}

/* The queue keeps a copy of the caller's header. */
int32_t waveOutWrite(intptr_t h, WAVEHDR *hdr, int32_t size)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    if (!(hdr->dwFlags & WHDR_PREPARED))
        return WAVERR_UNPREPARED;
    pthread_mutex_lock(&d->mu);
    if (d->qn == QMAX) {
        pthread_mutex_unlock(&d->mu);
        return MMSYSERR_NOMEM;
    }
    hdr->dwFlags = (hdr->dwFlags & ~WHDR_DONE) | WHDR_INQUEUE;
    d->q[(d->qh + d->qn) % QMAX] = *hdr;
    d->qn++;
    pthread_cond_broadcast(&d->cv);
    pthread_mutex_unlock(&d->mu);
    return MMSYSERR_NOERROR;
}

/* Returns every queued buffer as done, at once, and sets the position back to 0. */
int32_t waveOutReset(intptr_t h)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    WAVEHDR back[QMAX];
    pthread_mutex_lock(&d->mu);
    int n = d->qn;
    for (int k = 0; k < n; k++) {
        back[k] = d->q[(d->qh + k) % QMAX];
        back[k].dwFlags = (back[k].dwFlags & ~WHDR_INQUEUE) | WHDR_DONE;
        back[k].dwBytesRecorded = 0;
    }
    d->paused |= d->in;
    d->qn = 0;
    d->bytes = 0;
    d->gen++;
    pthread_cond_broadcast(&d->cv);
    pthread_mutex_unlock(&d->mu);
    for (int k = 0; k < n; k++)
        if (d->cb)
            d->cb(h, d->in ? MM_WIM_DATA : MM_WOM_DONE, d->user, &back[k], 0);
    return MMSYSERR_NOERROR;
}

int32_t waveOutPause(intptr_t h)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&d->mu);
    d->paused = 1;
    pthread_mutex_unlock(&d->mu);
    return MMSYSERR_NOERROR;
}

int32_t waveOutRestart(intptr_t h)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&d->mu);
    d->paused = 0;
    pthread_cond_broadcast(&d->cv);
    pthread_mutex_unlock(&d->mu);
    return MMSYSERR_NOERROR;
}

/* MMTIME: a 4-byte wType, then the value. Units: 1 ms, 2 samples, 4 bytes (anything else: bytes). */
int32_t waveOutGetPosition(intptr_t h, int32_t *mmt, int32_t size)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&d->mu);
    long long b = d->bytes;
    if (d->playing) {
        struct timespec s = d->start;
        long long el = now_ns() - (s.tv_sec * 1000000000LL + s.tv_nsec);
        long long part = el * d->fmt.nAvgBytesPerSec / 1000000000LL;
        long long len = d->q[d->qh].dwBufferLength;
        b += (part < len ? part : len) / d->fmt.nBlockAlign * d->fmt.nBlockAlign;
    }
    pthread_mutex_unlock(&d->mu);
    if (mmt[0] == 1)
        mmt[1] = (int32_t)(b * 1000 / d->fmt.nAvgBytesPerSec);
    else if (mmt[0] == 2)
        mmt[1] = (int32_t)(b / d->fmt.nBlockAlign);
    else {
        mmt[0] = 4;
        mmt[1] = (int32_t)b;
    }
    return MMSYSERR_NOERROR;
}

/* Fails while buffers are still queued, as the callers expect. */
int32_t waveOutClose(intptr_t h)
{
    Dev *d = dev_of(h);
    if (!d)
        return MMSYSERR_INVALHANDLE;
    pthread_mutex_lock(&d->mu);
    if (d->qn > 0) {
        pthread_mutex_unlock(&d->mu);
        return WAVERR_STILLPLAYING;
    }
    d->stop = 1;
    pthread_cond_broadcast(&d->cv);
    pthread_mutex_unlock(&d->mu);
    if (!pthread_equal(d->caller, pthread_self()))
        pthread_join(d->th, NULL);
    else
        pthread_detach(d->th);
    if (d->out)
        fclose(d->out);
    free(d->src);
    pthread_mutex_lock(&table_mu);
    d->used = 0;
    pthread_mutex_unlock(&table_mu);
    return MMSYSERR_NOERROR;
}

/* ---- wave input: the same device queue, filled instead of played ---- */

int32_t waveInOpen(intptr_t *phwi, int32_t device, WAVEFORMATEX *fmt, WaveProc cb, int32_t user, int32_t flags)
{
    return dev_open(1, phwi, device, fmt, cb, user, flags);
}

int32_t waveInPrepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size) { return waveOutPrepareHeader(h, hdr, size); }
int32_t waveInUnprepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size) { return waveOutUnprepareHeader(h, hdr, size); }
int32_t waveInAddBuffer(intptr_t h, WAVEHDR *hdr, int32_t size) { return waveOutWrite(h, hdr, size); }
int32_t waveInStart(intptr_t h) { return waveOutRestart(h); }
/* Returns every added buffer at once, empty, and stops recording. */
int32_t waveInReset(intptr_t h) { return waveOutReset(h); }
int32_t waveInClose(intptr_t h) { return waveOutClose(h); }

/* ---- multimedia timers ---- */

typedef struct {
    int used, stop;
    int32_t delay, user, periodic;
    TimeProc cb;
    pthread_t th, caller;
    pthread_mutex_t mu;
    pthread_cond_t cv;
} Timer;

#define NTIMER 16
static Timer timers[NTIMER];

static void *timer_thread(void *arg)
{
    Timer *t = arg;
    int32_t id = t - timers + 1;
    long long next = now_ns();
    pthread_mutex_lock(&t->mu);
    for (;;) {
        next += (long long)t->delay * 1000000LL;
        while (!t->stop && now_ns() < next) {
            struct timespec ts = to_ts(next);
            pthread_cond_timedwait(&t->cv, &t->mu, &ts);
        }
        if (t->stop)
            break;
        pthread_mutex_unlock(&t->mu);
        call_apart((Call){ NULL, t->cb, id, 0, t->user, NULL, &t->caller });
        pthread_mutex_lock(&t->mu);
        if (!t->periodic)
            break;
    }
    pthread_mutex_unlock(&t->mu);
    return NULL;
}

/* Flags bit 0: periodic (TIME_PERIODIC), else one shot. Returns the timer id, 0 on failure. */
int32_t timeSetEvent(int32_t delay, int32_t resolution, TimeProc cb, int32_t user, int32_t flags)
{
    if (!cb || delay <= 0)
        return 0;
    pthread_mutex_lock(&table_mu);
    int i = 0;
    while (i < NTIMER && timers[i].used)
        i++;
    if (i == NTIMER) {
        pthread_mutex_unlock(&table_mu);
        return 0;
    }
    Timer *t = &timers[i];
    memset(t, 0, sizeof *t);
    t->used = 1;
    pthread_mutex_unlock(&table_mu);
    pthread_condattr_t ca;
    pthread_condattr_init(&ca);
    pthread_condattr_setclock(&ca, CLOCK_MONOTONIC);
    pthread_cond_init(&t->cv, &ca);
    pthread_mutex_init(&t->mu, NULL);
    t->delay = delay;
    t->user = user;
    t->periodic = flags & 1;
    t->cb = cb;
    pthread_create(&t->th, NULL, timer_thread, t);
    return i + 1;
}

/* After it returns the callback is not running and will not run again. */
int32_t timeKillEvent(int32_t id)
{
    if (id < 1 || id > NTIMER || !timers[id - 1].used)
        return MMSYSERR_INVALPARAM;
    Timer *t = &timers[id - 1];
    pthread_mutex_lock(&t->mu);
    t->stop = 1;
    pthread_cond_broadcast(&t->cv);
    pthread_mutex_unlock(&t->mu);
    if (!pthread_equal(t->caller, pthread_self()))
        pthread_join(t->th, NULL);
    else
        pthread_detach(t->th);
    pthread_mutex_lock(&table_mu);
    t->used = 0;
    pthread_mutex_unlock(&table_mu);
    return MMSYSERR_NOERROR;
}

/* ---- mixer ---- */

#define MIXERR_INVALLINE 1024
#define MIXERR_INVALCONTROL 1025
/* Control types as the callers name them. */
#define CT_VOLUME 0x50030001
#define CT_MUTE 0x20010002
#define CT_PEAKMETER 0x10020001
#define CT_MUX 0x20000001

typedef struct {
    int dest, src;              /* src -1: the destination line itself */
    int32_t type, channels;
    const char *name;
} Line;

static const Line lines[] = {
    { 0, -1, 4, 2, "Master Volume" },      /* speakers */
    { 0, 0, 0x1008, 2, "Wave" },
    { 0, 1, 0x1002, 2, "Line In" },
    { 1, -1, 7, 2, "Recording Control" },  /* wave in */
    { 1, 0, 0x1003, 1, "Microphone" },
    { 1, 1, 0x1005, 2, "CD Audio" },
    { 1, 2, 0x1002, 2, "Line In" },
};
#define NLINES (int)(sizeof lines / sizeof lines[0])

typedef struct {
    int line;
    int32_t type;
    const char *name;
    int32_t value[3];           /* per channel; for the mux the selected item */
} Control;

static Control controls[] = {
    { 0, CT_VOLUME, "Master Volume", { 49151, 49151 } },
    { 0, CT_MUTE, "Master Mute" },
    { 0, CT_PEAKMETER, "Peak Meter" },
    { 1, CT_VOLUME, "Wave Volume", { 49151, 49151 } },
    { 1, CT_MUTE, "Wave Mute" },
    { 2, CT_VOLUME, "Line In Volume", { 32768, 32768 } },
    { 2, CT_MUTE, "Line In Mute" },
    { 3, CT_MUX, "Recording Source" },
    { 4, CT_VOLUME, "Microphone Volume", { 32768, 32768 } },
    { 4, CT_MUTE, "Microphone Mute" },
    { 5, CT_VOLUME, "CD Volume", { 32768, 32768 } },
    { 5, CT_MUTE, "CD Mute" },
    { 6, CT_VOLUME, "Line In Volume", { 32768, 32768 } },
};
#define NCONTROLS (int)(sizeof controls / sizeof controls[0])
static pthread_mutex_t mix_mu = PTHREAD_MUTEX_INITIALIZER;

static int line_id(int i) { return lines[i].dest << 16 | (lines[i].src + 1); }

static int count_controls(int line)
{
    int n = 0;
    for (int c = 0; c < NCONTROLS; c++)
        n += controls[c].line == line;
    return n;
}

static int mux_items(int dest)
{
    int n = 0;
    for (int i = 0; i < NLINES; i++)
        n += lines[i].dest == dest && lines[i].src >= 0;
    return n;
}

int32_t mixerGetNumDevs(void) { return 1; }

int32_t mixerGetID(intptr_t obj, int32_t *id, int32_t flags)
{
    *id = 0;
    return MMSYSERR_NOERROR;
}

/* MIXERCAPS: wMid, wPid, vDriverVersion, szPname[32], fdwSupport, cDestinations. */
int32_t mixerGetDevCapsA(intptr_t id, char *caps, int32_t size)
{
    if (id != 0)
        return MMSYSERR_BADDEVICEID;
    memset(caps, 0, size < 48 ? size : 48);
    snprintf(caps + 8, 32, "Stand-in mixer");
    *(int32_t *)(caps + 44) = 2;
    return MMSYSERR_NOERROR;
}

int32_t mixerOpen(int32_t *phmx, int32_t id, intptr_t cb, intptr_t inst, int32_t flags)
{
    if (id != 0)
        return MMSYSERR_BADDEVICEID;
    *phmx = 1;
    return MMSYSERR_NOERROR;
}

int32_t mixerClose(intptr_t h) { return MMSYSERR_NOERROR; }

/* MIXERLINE up to szName: cbStruct, dwDestination, dwSource, dwLineID, fdwLine, dwUser,
 * dwComponentType, cChannels, cConnections, cControls, szShortName[16], szName[64].
 * Flags: 0 by destination, 1 by destination and source, 2 by line id, 3 by component type. */
int32_t mixerGetLineInfoA(intptr_t h, int32_t *ml, int32_t flags)
{
    int found = -1;
    for (int i = 0; i < NLINES && found < 0; i++)
        switch (flags & 0xF) {
        case 0: if (lines[i].src < 0 && lines[i].dest == ml[1]) found = i; break;
        case 1: if (lines[i].dest == ml[1] && lines[i].src == ml[2]) found = i; break;
        case 2: if (line_id(i) == ml[3]) found = i; break;
        case 3: if (lines[i].type == ml[6]) found = i; break;
        }
    if (found < 0)
        return MIXERR_INVALLINE;
    const Line *l = &lines[found];
    ml[1] = l->dest;
    ml[2] = l->src < 0 ? 0 : l->src;
    ml[3] = line_id(found);
    ml[4] = 1 | (l->src >= 0 ? (int32_t)0x80000000 : 0);
    ml[5] = 0;
    ml[6] = l->type;
    ml[7] = l->channels;
    ml[8] = l->src < 0 ? mux_items(l->dest) : 0;
    ml[9] = count_controls(found);
    memset(ml + 10, 0, 80);
    snprintf((char *)(ml + 10), 16, "%s", l->name);
    snprintf((char *)(ml + 14), 64, "%s", l->name);
    return MMSYSERR_NOERROR;
}

/* MIXERCONTROL: cbStruct, dwControlID, dwControlType, fdwControl, cMultipleItems, szShortName[16],
 * szName[64], lMinimum, lMaximum. */
static void fill_control(char *p, int32_t size, int c)
{
    int32_t *v = (int32_t *)p;
    memset(p, 0, size);
    v[0] = size;
    v[1] = c + 1;
    v[2] = controls[c].type;
    v[3] = controls[c].type == CT_MUX ? 3 : controls[c].type == CT_VOLUME ? 0 : 1;   /* MULTIPLE|UNIFORM, UNIFORM */
    v[4] = controls[c].type == CT_MUX ? mux_items(lines[controls[c].line].dest) : 0;
    snprintf(p + 20, 16, "%s", controls[c].name);
    snprintf(p + 36, 64, "%s", controls[c].name);
    v[25] = controls[c].type == CT_PEAKMETER ? -32768 : 0;
    v[26] = controls[c].type == CT_VOLUME ? 65535 : controls[c].type == CT_PEAKMETER ? 32767 : 1;
}

/* MIXERLINECONTROLS: cbStruct, dwLineID, dwControlID or dwControlType, cControls, cbmxctrl, then
 * pamxctrl at offset 24. Flags: 0 all controls of the line, 1 one by id, 2 one by type. */
int32_t mixerGetLineControlsA(intptr_t h, char *mlc, int32_t flags)
{
    int32_t *v = (int32_t *)mlc, stride = v[4];
    char *out = *(char **)(mlc + 24);
    int n = 0, line = -1;
    for (int i = 0; i < NLINES; i++)
        if (line_id(i) == v[1])
            line = i;
    for (int c = 0; c < NCONTROLS; c++) {
        if ((flags & 0xF) == 1 ? c + 1 != v[2] : controls[c].line != line || ((flags & 0xF) == 2 && controls[c].type != v[2]))
            continue;
        if (n < ((flags & 0xF) ? 1 : v[3]))
            fill_control(out + n * stride, stride, c);
        n++;
        if (flags & 0xF)
            break;
    }
    if (n == 0)
        return (flags & 0xF) == 0 && line < 0 ? MIXERR_INVALLINE : MIXERR_INVALCONTROL;
    return MMSYSERR_NOERROR;
}

/* MIXERCONTROLDETAILS: cbStruct, dwControlID, cChannels, cMultipleItems, cbDetails, then
 * paDetails at offset 24: cChannels (or, for the source select, cMultipleItems) values of
 * cbDetails bytes. One channel stands for all channels. */
static int32_t details(char *mcd, int set)
{
    int32_t *v = (int32_t *)mcd;
    int c = v[1] - 1, stride = v[4] > 0 ? v[4] : 4;
    char *p = *(char **)(mcd + 24);
    if (c < 0 || c >= NCONTROLS || !p)
        return MIXERR_INVALCONTROL;
    Control *ctl = &controls[c];
    pthread_mutex_lock(&mix_mu);
    if (ctl->type == CT_MUX) {
        int items = mux_items(lines[ctl->line].dest);
        for (int k = 0; k < items && k < (v[3] > 0 ? v[3] : items); k++) {
            int32_t *e = (int32_t *)(p + k * stride);
            if (set && *e)
                ctl->value[0] = k;
            else if (!set)
                *e = ctl->value[0] == k;
        }
    } else if (ctl->type == CT_PEAKMETER) {
        if (!set)
            for (int k = 0; k < (v[2] > 0 ? v[2] : 1); k++)
                *(int32_t *)(p + k * stride) = last_peak;
    } else {
        int channels = v[2] > 1 ? (v[2] > 2 ? 2 : v[2]) : 1;
        for (int k = 0; k < channels; k++) {
            int32_t *e = (int32_t *)(p + k * stride);
            if (set && channels == 1)
                ctl->value[0] = ctl->value[1] = *e;
            else if (set)
                ctl->value[k] = *e;
            else
                *e = ctl->value[k];
        }
    }
    pthread_mutex_unlock(&mix_mu);
    return MMSYSERR_NOERROR;
}

int32_t mixerGetControlDetailsA(intptr_t h, char *mcd, int32_t flags) { return details(mcd, 0); }
int32_t mixerSetControlDetails(intptr_t h, char *mcd, int32_t flags) { return details(mcd, 1); }
