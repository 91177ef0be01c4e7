/*
 * Stand-in for the native FMOD Ex sound engine (libfmodex) and the machine's sound card; the real
 * engine is not on this machine. It exports only the functions that the binding in 006_FMOD
 * calls, under their C API names, and keeps their state by the engine's rules: one sound card,
 * "Stand-in sound card", is listed; sounds are created and played only after init; a missing
 * file gives FMOD_ERR_FILE_NOTFOUND and a file that is not WAV, Ogg, MP3 or FLAC
 * FMOD_ERR_FORMAT; each channel keeps its volume (from 1.0), pan (from 0) and paused flag until
 * it is stopped or its sound is released, after which its handle is invalid. Nothing is heard.
 * Built into libfmodex.so by 006_FMOD/src/FMOD.csproj.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef enum {
    FMOD_OK = 0,
    FMOD_ERR_FILE_NOTFOUND = 23,
    FMOD_ERR_FORMAT = 25,
    FMOD_ERR_INITIALIZED = 32,
    FMOD_ERR_INVALID_HANDLE = 36,
    FMOD_ERR_INVALID_PARAM = 37,
    FMOD_ERR_UNINITIALIZED = 79
} FMOD_RESULT;

#define FMOD_VERSION 0x00042605
#define DRIVER_NAME "Stand-in sound card"
#define NUM_DRIVERS 1

typedef struct FMOD_SYSTEM { int alive, initialized; } FMOD_SYSTEM;
typedef struct FMOD_SOUND { int alive; FMOD_SYSTEM *system; struct FMOD_SOUND *next; } FMOD_SOUND;
typedef struct FMOD_CHANNEL { int alive, paused; float volume, pan; FMOD_SOUND *sound; struct FMOD_CHANNEL *next; } FMOD_CHANNEL;
typedef struct { unsigned int Data1; unsigned short Data2, Data3; unsigned char Data4[8]; } FMOD_GUID;

/* Handles stay allocated, so a handle the caller still holds reads as ended, not as freed memory. */
static FMOD_SOUND *sounds;
static FMOD_CHANNEL *channels;

static void end_channels(FMOD_SOUND *sound)
{
    for (FMOD_CHANNEL *c = channels; c; c = c->next)
        if (c->sound == sound) c->alive = 0;
}

static float clamp(float v, float lo, float hi) { return v < lo ? lo : v > hi ? hi : v; }

FMOD_RESULT FMOD_System_Create(FMOD_SYSTEM **system)
{
    *system = calloc(1, sizeof(FMOD_SYSTEM));
    (*system)->alive = 1;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_GetVersion(FMOD_SYSTEM *system, unsigned int *version)
{
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    *version = FMOD_VERSION;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_GetNumDrivers(FMOD_SYSTEM *system, int *numdrivers)
{
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    *numdrivers = NUM_DRIVERS;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_GetDriverInfo(FMOD_SYSTEM *system, int id, char *name, int namelen, FMOD_GUID *guid)
{
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    if (id < 0 || id >= NUM_DRIVERS) return FMOD_ERR_INVALID_PARAM;
    if (namelen > 0) {
        strncpy(name, DRIVER_NAME, namelen - 1);
        name[namelen - 1] = 0;
    }
    memset(guid, 0, sizeof *guid);
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_SetDriver(FMOD_SYSTEM *system, int driver)
{
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    if (system->initialized) return FMOD_ERR_INITIALIZED;
    if (driver < -1 || driver >= NUM_DRIVERS) return FMOD_ERR_INVALID_PARAM;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_Init(FMOD_SYSTEM *system, int maxchannels, unsigned int flags, void *extradriverdata)
{
    (void)flags; (void)extradriverdata;
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    if (system->initialized) return FMOD_ERR_INITIALIZED;
    if (maxchannels <= 0) return FMOD_ERR_INVALID_PARAM;
    system->initialized = 1;
    return FMOD_OK;
}

/* Closing the output ends every sound and channel made through it. */
FMOD_RESULT FMOD_System_Close(FMOD_SYSTEM *system)
{
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    for (FMOD_SOUND *s = sounds; s; s = s->next)
        if (s->system == system && s->alive) {
            s->alive = 0;
            end_channels(s);
        }
    system->initialized = 0;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_Release(FMOD_SYSTEM *system)
{
    FMOD_RESULT result = FMOD_System_Close(system);
    if (result == FMOD_OK) system->alive = 0;
    return result;
}

/* The first bytes tell the format: RIFF....WAVE, OggS, ID3 or an MPEG frame sync, fLaC. */
static int known_format(const unsigned char *h, size_t n)
{
    return (n >= 12 && !memcmp(h, "RIFF", 4) && !memcmp(h + 8, "WAVE", 4))
        || (n >= 4 && (!memcmp(h, "OggS", 4) || !memcmp(h, "fLaC", 4)))
        || (n >= 3 && !memcmp(h, "ID3", 3))
        || (n >= 2 && h[0] == 0xFF && (h[1] & 0xE0) == 0xE0);
}

FMOD_RESULT FMOD_System_CreateSound(FMOD_SYSTEM *system, const char *name_or_data, unsigned int mode, void *exinfo, FMOD_SOUND **sound)
{
    (void)mode; (void)exinfo;
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    if (!system->initialized) return FMOD_ERR_UNINITIALIZED;
    if (!name_or_data) return FMOD_ERR_INVALID_PARAM;

    FILE *f = fopen(name_or_data, "rb");
    if (!f) return FMOD_ERR_FILE_NOTFOUND;
    unsigned char header[12];
    size_t n = fread(header, 1, sizeof header, f);
    fclose(f);
    if (!known_format(header, n)) return FMOD_ERR_FORMAT;

    FMOD_SOUND *s = calloc(1, sizeof *s);
    s->alive = 1;
    s->system = system;
    s->next = sounds;
    sounds = s;
    *sound = s;
    return FMOD_OK;
}

FMOD_RESULT FMOD_System_PlaySound(FMOD_SYSTEM *system, int channelid, FMOD_SOUND *sound, int paused, FMOD_CHANNEL **channel)
{
    (void)channelid;
    if (!system || !system->alive) return FMOD_ERR_INVALID_HANDLE;
    if (!system->initialized) return FMOD_ERR_UNINITIALIZED;
    if (!sound || !sound->alive) return FMOD_ERR_INVALID_HANDLE;

    FMOD_CHANNEL *c = calloc(1, sizeof *c);
    c->alive = 1;
    c->paused = paused != 0;
    c->volume = 1.0f;
    c->sound = sound;
    c->next = channels;
    channels = c;
    *channel = c;
    return FMOD_OK;
}

FMOD_RESULT FMOD_Sound_Release(FMOD_SOUND *sound)
{
    if (!sound || !sound->alive) return FMOD_ERR_INVALID_HANDLE;
    sound->alive = 0;
    end_channels(sound);
    return FMOD_OK;
}

#define LIVE_CHANNEL(c) if (!(c) || !(c)->alive) return FMOD_ERR_INVALID_HANDLE

FMOD_RESULT FMOD_Channel_Stop(FMOD_CHANNEL *channel)
{
    LIVE_CHANNEL(channel);
    channel->alive = 0;
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_SetPaused(FMOD_CHANNEL *channel, int paused)
{
    LIVE_CHANNEL(channel);
    channel->paused = paused != 0;
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_GetPaused(FMOD_CHANNEL *channel, int *paused)
{
    LIVE_CHANNEL(channel);
    *paused = channel->paused;
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_SetVolume(FMOD_CHANNEL *channel, float volume)
{
    LIVE_CHANNEL(channel);
    channel->volume = clamp(volume, 0.0f, 1.0f);
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_GetVolume(FMOD_CHANNEL *channel, float *volume)
{
    LIVE_CHANNEL(channel);
    *volume = channel->volume;
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_SetPan(FMOD_CHANNEL *channel, float pan)
{
    LIVE_CHANNEL(channel);
    channel->pan = clamp(pan, -1.0f, 1.0f);
    return FMOD_OK;
}

FMOD_RESULT FMOD_Channel_GetPan(FMOD_CHANNEL *channel, float *pan)
{
    LIVE_CHANNEL(channel);
    *pan = channel->pan;
    return FMOD_OK;
}
