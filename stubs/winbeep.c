/* Stand-in for WinBeep.dll, the Windows library whose WinBeep(frequency in Hz, duration in ms)
 * plays a tone (the sound preview of the plug-in's sounds page, Program.vb's Declare).
 * Here each call appends the tone, a sine wave, to a WAV file (8 kHz, 16 bit, mono): the file
 * named by GARVOTOR_WINBEEP, else winbeep.wav in TMPDIR or /tmp. The plug-in's
 * GarvoTorPluginVELRATEC.DLL.config maps WinBeep.dll to this library, libWinBeep.so.
 * Build: gcc -shared -fPIC -o libWinBeep.so winbeep.c -lm */
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

#define RATE 8000

static void put32(unsigned char *p, uint32_t v)
{
    p[0] = v; p[1] = v >> 8; p[2] = v >> 16; p[3] = v >> 24;
}

void WinBeep(int f, int t)
{
    char name[4096];
    const char *file = getenv("GARVOTOR_WINBEEP");
    unsigned char h[44] = "RIFF\0\0\0\0WAVEfmt \x10\0\0\0\x01\0\x01\0\0\0\0\0\0\0\0\0\x02\0\x10\0data";
    uint32_t n = t > 0 ? (uint32_t)t * RATE / 1000 : 0, data = 0, i;
    FILE *w;
    if (!file || !*file) {
        snprintf(name, sizeof name, "%s/winbeep.wav", getenv("TMPDIR") ? getenv("TMPDIR") : "/tmp");
        file = name;
    }
    w = fopen(file, "r+b");
    if (w && fseek(w, 40, SEEK_SET) == 0 && fread(h + 40, 1, 4, w) == 4)
        data = h[40] | h[41] << 8 | h[42] << 16 | (uint32_t)h[43] << 24;
    else if (w)
        fclose(w), w = NULL;
    if (!w && !(w = fopen(file, "w+b")))
        return;
    fseek(w, 44 + data, SEEK_SET);
    for (i = 0; i < n; i++) {
        int16_t s = (int16_t)(12000 * sin(2 * M_PI * f * i / RATE));
        fputc(s & 0xFF, w);
        fputc((s >> 8) & 0xFF, w);
    }
    data += 2 * n;
    put32(h + 4, 36 + data);
    put32(h + 24, RATE);
    put32(h + 28, 2 * RATE);
    put32(h + 40, data);
    fseek(w, 0, SEEK_SET);
    fwrite(h, 1, 44, w);
    fclose(w);
}
