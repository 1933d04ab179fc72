/* Stand-in for Windows' winmm.dll MCI (mciSendString) and its sound device, for Mono on Linux.
   It keeps one open device per process (the player opens one file as MediaFile),
   answers the command strings AudioPlayer sends the way MCI does, and runs the playing position
   on a clock. No sound comes out. The length is read from a WAV header, else asked of ffprobe. */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <stdint.h>
#include <time.h>

enum { STOPPED, PLAYING, PAUSED };
static int is_open, mode, repeat, volume = 1000, audio_on = 1;
static long length_ms, base_ms;   /* position at the last start or stop */
static double started;            /* clock at the last start */

static double now_ms(void) {
    struct timespec t; clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1000.0 + t.tv_nsec / 1e6;
}

static long position(void) {
    long p = base_ms;
    if (mode == PLAYING) {
        p += (long)(now_ms() - started);
        if (p >= length_ms) {
            if (repeat && length_ms > 0) p %= length_ms;
            else { p = length_ms; mode = STOPPED; base_ms = p; }
        }
    }
    return p;
}

static long wav_length(FILE *f) {
    unsigned char h[12], c[8]; uint32_t rate = 0, size; uint16_t align = 0;
    if (fread(h, 1, 12, f) != 12 || memcmp(h, "RIFF", 4) || memcmp(h + 8, "WAVE", 4)) return -1;
    while (fread(c, 1, 8, f) == 8) {
        size = c[4] | c[5] << 8 | c[6] << 16 | (uint32_t)c[7] << 24;
        if (!memcmp(c, "fmt ", 4)) {
            unsigned char fmt[16];
            if (fread(fmt, 1, 16, f) != 16) return -1;
            rate = fmt[4] | fmt[5] << 8 | fmt[6] << 16 | (uint32_t)fmt[7] << 24;
            align = fmt[12] | fmt[13] << 8;
            fseek(f, size - 16 + (size & 1), SEEK_CUR);
        } else if (!memcmp(c, "data", 4)) {
            return rate && align ? (long)((double)size / align / rate * 1000) : -1;
        } else fseek(f, size + (size & 1), SEEK_CUR);
    }
    return -1;
}

static long file_length(const char *path) {
    FILE *f = fopen(path, "rb"); long ms; char cmd[4200], out[64] = "";
    if (!f) return -1;
    ms = wav_length(f); fclose(f);
    if (ms >= 0) return ms;
    snprintf(cmd, sizeof cmd, "ffprobe -v quiet -show_entries format=duration -of csv=p=0 \"%s\" 2>/dev/null", path);
    if ((f = popen(cmd, "r"))) { if (!fgets(out, sizeof out, f)) out[0] = 0; pclose(f); }
    return out[0] ? (long)(atof(out) * 1000) : 0;
}

static void reply(char *ret, int len, const char *text) {
    if (ret && len > 0) { strncpy(ret, text, len - 1); ret[len - 1] = 0; }
}

int64_t mciSendString(const char *command, char *ret, int32_t len, void *hwnd) {
    char verb[16] = "", arg[64] = "", buf[32];
    (void)hwnd;
    reply(ret, len, "");
    if (!command) return 1;
    sscanf(command, "%15s", verb);
    if (!strcasecmp(verb, "open")) {
        const char *a = strchr(command, '"'), *b = a ? strchr(a + 1, '"') : NULL;
        char path[4096]; long ms;
        if (!b || b - a - 1 >= (long)sizeof path) return 274;
        memcpy(path, a + 1, b - a - 1); path[b - a - 1] = 0;
        for (char *c = path; *c; c++) if (*c == '\\') *c = '/';   /* Windows paths */
        if ((ms = file_length(path)) < 0) return 275;            /* MCIERR_FILE_NOT_FOUND */
        is_open = 1; mode = STOPPED; repeat = 0; base_ms = 0; length_ms = ms; volume = 1000; audio_on = 1;
        return 0;
    }
    if (!is_open) return 263;                                      /* MCIERR_INVALID_DEVICE_NAME */
    sscanf(command, "%*s %*s %63[^\n]", arg);
    if (!strcasecmp(verb, "close")) { is_open = 0; mode = STOPPED; return 0; }
    if (!strcasecmp(verb, "play")) {
        long from = position(); char *f = strstr(arg, "from ");
        if (f) from = atol(f + 5);
        if (from >= length_ms) from = f ? length_ms : 0;
        repeat = strcasestr(arg, "repeat") != NULL;
        base_ms = from; started = now_ms(); mode = PLAYING;
        return 0;
    }
    if (!strcasecmp(verb, "pause") || !strcasecmp(verb, "stop")) {
        if (mode == PLAYING) base_ms = position();
        if (mode != STOPPED) mode = !strcasecmp(verb, "stop") ? STOPPED : PAUSED;
        return 0;
    }
    if (!strcasecmp(verb, "resume")) {
        if (mode == PAUSED) { started = now_ms(); mode = PLAYING; }
        return 0;
    }
    if (!strcasecmp(verb, "status")) {
        if (!strcasecmp(arg, "position")) snprintf(buf, sizeof buf, "%ld", position());
        else if (!strcasecmp(arg, "length")) snprintf(buf, sizeof buf, "%ld", length_ms);
        else if (!strcasecmp(arg, "mode")) { position(); snprintf(buf, sizeof buf, "%s", mode == PLAYING ? "playing" : mode == PAUSED ? "paused" : "stopped"); }
        else if (!strcasecmp(arg, "volume")) snprintf(buf, sizeof buf, "%d", audio_on ? volume : 0);
        else return 274;                                           /* MCIERR_UNSUPPORTED_FUNCTION */
        reply(ret, len, buf);
        return 0;
    }
    if (!strcasecmp(verb, "setaudio")) {
        if (!strcasecmp(arg, "on")) audio_on = 1;
        else if (!strcasecmp(arg, "off")) audio_on = 0;
        else if (!strncasecmp(arg, "volume to ", 10)) volume = atoi(arg + 10);
        else return 274;
        return 0;
    }
    return 274;
}
