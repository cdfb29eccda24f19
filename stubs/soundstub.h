/* Shared by the stand-ins for the phone's sound DLLs (fmodce.c, aygshell.c). The phone's sound
   output is a device and is not rebuilt: a sound here is a table entry for a file that was found,
   and every call writes one line of what it did to the file that the setting (environment
   variable) KEEPMYTONES_SOUND_LOG names, else to standard error. Handles are the small positive
   slot numbers of that table. */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_SOUNDS 16

static struct sound {
    int used, playing;
    long length;
    unsigned position;
    char path[1024];
} sounds[MAX_SOUNDS + 1];

static void say(const char *format, ...)
{
    const char *name = getenv("KEEPMYTONES_SOUND_LOG");
    FILE *log = name && *name ? fopen(name, "a") : NULL;
    FILE *out = log ? log : stderr;
    va_list args;
    fprintf(out, "%s: ", STUB_NAME);
    va_start(args, format);
    vfprintf(out, format, args);
    va_end(args);
    fputc('\n', out);
    if (log)
        fclose(log);
}

/* Opens the named file and gives it a slot; 0 when it can't be read or no slot is free. */
static intptr_t sound_open(const char *path)
{
    FILE *file = fopen(path, "rb");
    intptr_t handle;
    if (!file) {
        say("open %s failed: no such file", path);
        return 0;
    }
    for (handle = 1; handle <= MAX_SOUNDS && sounds[handle].used; handle++)
        ;
    if (handle > MAX_SOUNDS) {
        fclose(file);
        say("open %s failed: no free handle", path);
        return 0;
    }
    fseek(file, 0, SEEK_END);
    memset(&sounds[handle], 0, sizeof sounds[handle]);
    sounds[handle].used = 1;
    sounds[handle].length = ftell(file);
    snprintf(sounds[handle].path, sizeof sounds[handle].path, "%s", path);
    fclose(file);
    say("open %s (%ld bytes) as %d", path, sounds[handle].length, (int)handle);
    return handle;
}

/* The sound of a handle, or NULL for one that is not open. */
static struct sound *sound_of(intptr_t handle)
{
    return handle > 0 && handle <= MAX_SOUNDS && sounds[handle].used ? &sounds[handle] : NULL;
}
