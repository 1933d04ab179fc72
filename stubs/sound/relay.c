/* Stand-in for ZenvitorAudioRepeater.dll, which relays one sound device into another. A native
   executable with exactly that name, so that the program finds and kills it by process name.
   It checks /Input against the recording devices and /Output against the playback devices of the
   stand-in sound system ($ZENVITOR_SOUND/devices.txt; names may come cut to 31 bytes), then runs
   until it is killed. Its "window" is the file relay-<pid>.txt there: "Relaying ..." or, for an
   unknown device, "Error: ...", which the FindWindowA stand-in (user32.c) reports. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

static int known(const char *kind, const char *wanted) {
    char path[4096], line[2048], full[1024], *f[3], *rest;
    int found = 0, i;
    FILE *in;
    snprintf(path, sizeof path, "%s/devices.txt", getenv("ZENVITOR_SOUND") ? getenv("ZENVITOR_SOUND") : ".");
    if (!(in = fopen(path, "r")) || !*wanted) return 0;
    while (!found && fgets(line, sizeof line, in)) {
        line[strcspn(line, "\r\n")] = 0;
        rest = line;
        for (i = 0; i < 3 && rest; i++) f[i] = strsep(&rest, "|");
        if (i < 3 || strcmp(f[0], kind)) continue;
        snprintf(full, sizeof full, "%s (%s)", f[1], f[2]);
        found = !strncmp(full, wanted, strlen(wanted));
    }
    fclose(in);
    return found;
}

int main(int argc, char **argv) {
    const char *input = "", *output = "";
    char path[4096];
    FILE *window;
    int i;
    for (i = 1; i < argc; i++) {
        if (!strncmp(argv[i], "/Input:", 7)) input = argv[i] + 7;
        if (!strncmp(argv[i], "/Output:", 8)) output = argv[i] + 8;
    }
    snprintf(path, sizeof path, "%s/relay-%d.txt", getenv("ZENVITOR_SOUND") ? getenv("ZENVITOR_SOUND") : ".", (int)getpid());
    if (!(window = fopen(path, "w"))) return 1;
    if (!known("recording", input)) fprintf(window, "Error: no recording device \"%s\"\n", input);
    else if (!known("playback", output)) fprintf(window, "Error: no playback device \"%s\"\n", output);
    else fprintf(window, "Relaying \"%s\" to \"%s\"\n", input, output);
    fclose(window);
    for (;;) pause();
}
