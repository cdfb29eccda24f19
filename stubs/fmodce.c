/* Stand-in for fmodce.dll, the FMOD sound library of Windows CE that frmContact plays an MP3
   ringtone with. Only the entry points frmContact declares; see soundstub.h for what it does. */
#define STUB_NAME "fmodce"
#include "soundstub.h"

int FSOUND_Init(int mixrate, int maxsoftwarechannels, int flags)
{
    say("init %d Hz, %d channels", mixrate, maxsoftwarechannels);
    return 1;
}

void *FSOUND_Stream_Open(const char *name, int mode, int offset, int length)
{
    return (void *)sound_open(name);
}

int FSOUND_Stream_GetLength(intptr_t stream)
{
    struct sound *s = sound_of(stream);
    return s ? (int)s->length : 0;
}

int FSOUND_Stream_Play(int channel, intptr_t stream)
{
    struct sound *s = sound_of(stream);
    if (!s)
        return -1;
    s->playing = 1;
    say("play %s from %u on channel %d", s->path, s->position, channel);
    return channel;
}

int FSOUND_Stream_SetPosition(intptr_t stream, unsigned position)
{
    struct sound *s = sound_of(stream);
    if (!s || position > (unsigned long)s->length)
        return 0;
    s->position = position;
    return 1;
}

unsigned FSOUND_Stream_GetPosition(intptr_t stream)
{
    struct sound *s = sound_of(stream);
    return s ? s->position : 0;
}

int FSOUND_Stream_Stop(intptr_t stream)
{
    struct sound *s = sound_of(stream);
    if (!s)
        return 0;
    s->playing = 0;
    say("stop %s", s->path);
    return 1;
}

/* Shuts the library down: every stream is let go. */
void FSOUND_Close(void)
{
    memset(sounds, 0, sizeof sounds);
    say("close");
}
