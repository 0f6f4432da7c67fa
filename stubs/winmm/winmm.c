/* Stand-in for winmm.dll's MIDI output (the MIDI device is a host that Linux lacks here).
   It offers one output device and appends each short message as "status note velocity" in hex
   to the file named by $WINMM_LOG (default /tmp/winmm.log), so a play can be read back.
   Mono loads it for winmm.dll through the dllmap in DeskTopHarmony2.exe.config. */
#include <stdio.h>
#include <stdlib.h>

static void log_line(const char *text) {
    const char *path = getenv("WINMM_LOG");
    FILE *f = fopen(path && *path ? path : "/tmp/winmm.log", "a");
    if (f) { fputs(text, f); fclose(f); }
}

int midiOutGetNumDevs(void) { return 1; }

int midiOutOpen(unsigned int *handle, int device, int callback, int instance, int flags) {
    *handle = 1;
    log_line("open\n");
    return 0;
}

unsigned int midiOutShortMsg(int handle, unsigned int message) {
    char text[32];
    snprintf(text, sizeof text, "%02X %02X %02X\n", message & 0xFF, (message >> 8) & 0xFF, (message >> 16) & 0xFF);
    log_line(text);
    return 0;
}

int midiOutReset(int handle) { log_line("reset\n"); return 0; }

int midiOutClose(unsigned int handle) { log_line("close\n"); return 0; }
