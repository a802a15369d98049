/* Stand-in for the Windows CE device library Coredll.dll, which cannot be had here: just the seven
   clipboard functions that src/Clipboard.vb declares, working on this process's memory.
   Build: gcc -shared -fPIC -o libCoredll.so coredll.c (Mono loads it for "Coredll.dll"). */
#include <stdlib.h>

#define FORMATS 16

static int is_open;
static int formats[FORMATS];
static void *handles[FORMATS];
static int held;

void *LocalAlloc(int flags, int bytes) { return malloc(bytes); }

int OpenClipboard(void *owner) {
    if (is_open) return 0;
    is_open = 1;
    return 1;
}

int CloseClipboard(void) {
    int was_open = is_open;
    is_open = 0;
    return was_open;
}

int EmptyClipboard(void) {
    if (!is_open) return 0;
    while (held > 0) free(handles[--held]);
    return 1;
}

static int find(int format) {
    for (int i = 0; i < held; i++)
        if (formats[i] == format) return i;
    return -1;
}

void *SetClipboardData(int format, void *handle) {
    int i = find(format);
    if (!is_open) return NULL;
    if (i < 0) {
        if (held == FORMATS) return NULL;
        i = held++;
        formats[i] = format;
    } else if (handles[i] != handle) {
        free(handles[i]);
    }
    handles[i] = handle;
    return handle;
}

void *GetClipboardData(int format) {
    int i = find(format);
    return !is_open || i < 0 ? NULL : handles[i];
}

int IsClipboardFormatAvailable(int format) { return find(format) >= 0; }
