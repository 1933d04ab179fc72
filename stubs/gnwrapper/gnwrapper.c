/* Stand-in for ZenvitorGNWrapper.dll, the native client of the online recognition service.
   GetTags "recognises" a WAV file by a hash (64-bit FNV-1a) of its audio data, looked up in the
   catalogue gncatalogue.txt beside this library (or the file named by ZENVITOR_GN_CATALOGUE);
   GetDuration reads the WAV header. Initialize succeeds when that catalogue can be read (the
   service is reached); until then GetTags finds nothing. Built as libZenvitorGNWrapper.so beside
   ElmeRen.dll. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* Finds the data chunk; gives its size and the byte rate, the file left at the data. */
static long wav_data(FILE *f, uint32_t *byte_rate) {
    unsigned char h[12], c[8], fmt[16]; uint32_t size;
    *byte_rate = 0;
    if (fread(h, 1, 12, f) != 12 || memcmp(h, "RIFF", 4) || memcmp(h + 8, "WAVE", 4)) return -1;
    while (fread(c, 1, 8, f) == 8) {
        size = c[4] | c[5] << 8 | c[6] << 16 | (uint32_t)c[7] << 24;
        if (!memcmp(c, "data", 4)) return size;
        if (!memcmp(c, "fmt ", 4) && size >= 16 && fread(fmt, 1, 16, f) == 16) {
            *byte_rate = fmt[8] | fmt[9] << 8 | fmt[10] << 16 | (uint32_t)fmt[11] << 24;
            size -= 16;
        }
        fseek(f, size + (size & 1), SEEK_CUR);
    }
    return -1;
}

static void catalogue_path(char *path, size_t len);
static int initialized;

int Initialize(const char *userFilePath, const char *clientId, const char *clientTag, const char *licenseData) {
    char path[4096]; FILE *f;
    (void)userFilePath; (void)clientTag; (void)licenseData;
    catalogue_path(path, sizeof path);
    if ((f = fopen(path, "r"))) fclose(f);
    initialized = clientId && *clientId && f;
    return initialized ? 0 : 1;
}

void Shutdown(void) {}

int GetDuration(const char *filePath) {
    uint32_t rate; long size; FILE *f = fopen(filePath, "rb");
    if (!f) return 0;
    size = wav_data(f, &rate); fclose(f);
    return size > 0 && rate ? (int)(size / rate) : 0;
}

static void catalogue_path(char *path, size_t len) {
    Dl_info info; char *slash;
    if (getenv("ZENVITOR_GN_CATALOGUE")) { snprintf(path, len, "%s", getenv("ZENVITOR_GN_CATALOGUE")); return; }
    snprintf(path, len, "gncatalogue.txt");
    if (dladdr((void *)catalogue_path, &info) && info.dli_fname && (slash = strrchr(info.dli_fname, '/')))
        snprintf(path, len, "%.*s/gncatalogue.txt", (int)(slash - info.dli_fname), info.dli_fname);
}

/* Catalogue lines: hash|album|label|title|artist|year|genre. Writes the six fields (empty when
   nothing matches) and returns how many are not empty. The seek offset does not change the hash. */
int GetTags(const char *filePath, unsigned char *albumTitle, unsigned char *albumLabel, unsigned char *trackTitle,
            unsigned char *artist, unsigned char *yearInfo, unsigned char *genreInfo, int seekIdx, const char *coverartPath) {
    unsigned char *out[6] = {albumTitle, albumLabel, trackTitle, artist, yearInfo, genreInfo};
    uint64_t hash = 14695981039346656037ULL; uint32_t rate; long size; int c, i, found = 0;
    char path[4096], line[2048], key[32], *field, *rest;
    FILE *f = initialized ? fopen(filePath, "rb") : NULL;
    (void)seekIdx; (void)coverartPath;
    for (i = 0; i < 6; i++) out[i][0] = 0;
    if (!f) return 0;
    size = wav_data(f, &rate);
    while (size-- > 0 && (c = fgetc(f)) != EOF) hash = (hash ^ (unsigned char)c) * 1099511628211ULL;
    fclose(f);
    snprintf(key, sizeof key, "%016llx", (unsigned long long)hash);
    catalogue_path(path, sizeof path);
    if (!(f = fopen(path, "r"))) return 0;
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        rest = line;
        if (strcmp(strsep(&rest, "|"), key)) continue;
        for (i = 0; i < 6 && (field = strsep(&rest, "|")); i++) {
            snprintf((char *)out[i], 255, "%s", field);
            if (*field) found++;
        }
        break;
    }
    fclose(f);
    return found;
}
