/* Stand-in for user32.dll's FindWindowA: this machine has no windows of other programs. The only
   window the program looks for is the relay's "Error" window: while a ZenvitorAudioRepeater.dll
   stand-in (relay.c) runs and its relay-<pid>.txt starts with "Error", FindWindowA(NULL, "Error")
   returns that relay's pid; otherwise 0. A relay that has just started gets a second to write it. */
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

static int shows_error(int pid) {
    char path[4096], exe[4096], text[6] = "";
    struct stat window;
    ssize_t n;
    int tries;
    snprintf(path, sizeof path, "/proc/%d/exe", pid);
    if ((n = readlink(path, exe, sizeof exe - 1)) < 0) return 0;
    exe[n] = 0;
    if (!strstr(exe, "/ZenvitorAudioRepeater.dll")) return 0;
    snprintf(path, sizeof path, "%s/relay-%d.txt", getenv("ZENVITOR_SOUND") ? getenv("ZENVITOR_SOUND") : ".", pid);
    for (tries = 0; tries < 100; tries++) {
        if (!stat(path, &window)) {
            FILE *f = fopen(path, "r");
            if (f) { if (!fgets(text, sizeof text, f)) text[0] = 0; fclose(f); }
            return !strcmp(text, "Error");
        }
        usleep(10000);
    }
    return 0;
}

int FindWindowA(const char *className, const char *windowName) {
    DIR *proc;
    struct dirent *e;
    int pid, found = 0;
    (void)className;
    if (!windowName || strcmp(windowName, "Error") || !(proc = opendir("/proc"))) return 0;
    while (!found && (e = readdir(proc)))
        if ((pid = atoi(e->d_name)) > 0 && shows_error(pid)) found = pid;
    closedir(proc);
    return found;
}
