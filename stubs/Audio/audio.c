/* Stand-in for Audio.dll (loaded by Mono as libAudio.so): a plain audio input. It records 44100 Hz
 * mono through winmm's wave-in (the winmm stand-in beside it: WINMM_WAVEIN names a tone or a .wav
 * file, silence otherwise). GetAudioData fills the caller's 1101 bytes, each 0..255: 0-511 the
 * latest 512 samples (128 = silence), 512-1023 their spectrum (a Hann-windowed FFT of the latest
 * 1024 samples, 96 dB below full scale .. full scale), 1024-1030 seven levels: the loudest
 * spectrum value in each octave band from about 43 Hz upward (the last band reaches 22 kHz). */
#include <math.h>
#include <pthread.h>
#include <stdint.h>
#include <string.h>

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
int32_t waveInOpen(intptr_t *phwi, int32_t device, WAVEFORMATEX *fmt, WaveProc cb, int32_t user, int32_t flags);
int32_t waveInPrepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size);
int32_t waveInUnprepareHeader(intptr_t h, WAVEHDR *hdr, int32_t size);
int32_t waveInAddBuffer(intptr_t h, WAVEHDR *hdr, int32_t size);
int32_t waveInStart(intptr_t h);
int32_t waveInReset(intptr_t h);
int32_t waveInClose(intptr_t h);

#define N 1024
#define NBUF 4
#define MM_WIM_DATA 0x3C0

static intptr_t hin;
static int running;
static WAVEHDR hdr[NBUF];
static int16_t buf[NBUF][N];
static int16_t latest[N];
static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;

/* Keeps the latest N samples and gives the buffer back to the device. */
static void on_data(intptr_t h, int32_t msg, int32_t user, WAVEHDR *done, int32_t p2)
{
    if (msg != MM_WIM_DATA || !running)
        return;
    int n = done->dwBytesRecorded / 2;
    pthread_mutex_lock(&mu);
    memmove(latest, latest + n, (N - n) * sizeof(int16_t));
    memcpy(latest + N - n, done->lpData, n * sizeof(int16_t));
    pthread_mutex_unlock(&mu);
    waveInAddBuffer(hin, &hdr[done->dwUser], sizeof(WAVEHDR));
}

/* The input mode is not used: there is one input. */
void StartAudioIn(int32_t mode)
{
    if (running)
        return;
    WAVEFORMATEX fmt = { 1, 1, 44100, 88200, 2, 16, 0 };
    if (waveInOpen(&hin, -1, &fmt, on_data, 0, 0x30000) != 0)
        return;
    running = 1;
    for (int i = 0; i < NBUF; i++) {
        memset(&hdr[i], 0, sizeof hdr[i]);
        hdr[i].lpData = (char *)buf[i];
        hdr[i].dwBufferLength = sizeof buf[i];
        hdr[i].dwUser = i;
        waveInPrepareHeader(hin, &hdr[i], sizeof(WAVEHDR));
        waveInAddBuffer(hin, &hdr[i], sizeof(WAVEHDR));
    }
    waveInStart(hin);
}

void StopAudioIn(void)
{
    if (!running)
        return;
    running = 0;
    waveInReset(hin);
    for (int i = 0; i < NBUF; i++)
        waveInUnprepareHeader(hin, &hdr[i], sizeof(WAVEHDR));
    waveInClose(hin);
    memset(latest, 0, sizeof latest);
}

static void fft(double *re, double *im)
{
    for (int i = 1, j = 0; i < N; i++) {
        int bit = N >> 1;
        for (; j & bit; bit >>= 1)
            j ^= bit;
        j ^= bit;
        if (i < j) {
            double t = re[i]; re[i] = re[j]; re[j] = t;
            t = im[i]; im[i] = im[j]; im[j] = t;
        }
    }
    for (int len = 2; len <= N; len <<= 1) {
        double a = -2 * M_PI / len;
        for (int i = 0; i < N; i += len)
            for (int k = 0; k < len / 2; k++) {
                double wr = cos(a * k), wi = sin(a * k);
                double xr = re[i + k + len / 2] * wr - im[i + k + len / 2] * wi;
                double xi = re[i + k + len / 2] * wi + im[i + k + len / 2] * wr;
                re[i + k + len / 2] = re[i + k] - xr;
                im[i + k + len / 2] = im[i + k] - xi;
                re[i + k] += xr;
                im[i + k] += xi;
            }
    }
}

static uint8_t clamp255(double v) { return v < 0 ? 0 : v > 255 ? 255 : (uint8_t)v; }

void GetAudioData(uint8_t *out)
{
    int16_t s[N];
    double re[N], im[N];
    pthread_mutex_lock(&mu);
    memcpy(s, latest, sizeof s);
    pthread_mutex_unlock(&mu);
    for (int i = 0; i < 512; i++)
        out[i] = clamp255(128 + s[N - 512 + i] / 256.0);
    for (int i = 0; i < N; i++) {
        re[i] = s[i] * (0.5 - 0.5 * cos(2 * M_PI * i / N));
        im[i] = 0;
    }
    fft(re, im);
    for (int k = 0; k < 512; k++) {
        /* amplitude of a sine in bin k: 4 |X| / N with the Hann window */
        double amp = 4 * sqrt(re[k] * re[k] + im[k] * im[k]) / N / 32768;
        out[512 + k] = clamp255(255 * (20 * log10(amp + 1e-12) + 96) / 96);
    }
    for (int b = 0; b < 7; b++) {
        int from = (1 << (b + 1)) - 1, to = b == 6 ? 512 : (1 << (b + 2)) - 1;
        uint8_t m = 0;
        for (int k = from; k < to; k++)
            if (out[512 + k] > m)
                m = out[512 + k];
        out[1024 + b] = m;
    }
}
