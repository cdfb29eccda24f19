/* Stand-in for aygshell.dll, the Windows CE shell library whose Snd* functions frmContact plays a
   WMA ringtone with. Only the entry points frmContact uses; see soundstub.h for what it does. */
#define STUB_NAME "aygshell"
#include "soundstub.h"

#define S_OK 0
#define E_FAIL ((int)0x80004005)

int SndOpen(const char *sound, intptr_t *handle)
{
    *handle = sound_open(sound);
    return *handle ? S_OK : E_FAIL;
}

int SndPlayAsync(intptr_t handle, int flags)
{
    struct sound *s = sound_of(handle);
    if (!s)
        return E_FAIL;
    s->playing = 1;
    say("play %s", s->path);
    return S_OK;
}

/* Stops every sound that this process plays. */
int SndStop(int scope, intptr_t module)
{
    int i;
    for (i = 1; i <= MAX_SOUNDS; i++)
        if (sounds[i].used && sounds[i].playing) {
            sounds[i].playing = 0;
            say("stop %s", sounds[i].path);
        }
    return S_OK;
}

int SndClose(intptr_t handle)
{
    struct sound *s = sound_of(handle);
    if (!s)
        return E_FAIL;
    say("close %s", s->path);
    s->used = 0;
    return S_OK;
}
