/* Stand-in for the Windows DLL winmm.dll (libwinmm.so for Mono), used by DF_SOUND: it reports
   one output device and plays nothing. A play call names the file on standard error and, like a
   call without SND_ASYNC, returns when its sound ends: after 300 ms, or at once when a later call
   stops it (a NULL name stops the sound). While a sound plays, a call with SND_NOSTOP returns
   FALSE at once. */
#include <stdio.h>
#include <unistd.h>

#define SND_NOSTOP 0x10

static volatile int playing, latest;   /* a sound plays; the number of the latest call */

int waveOutGetNumDevs(void)
{
    return 1;
}

int sndPlaySoundA(const char *name, int flags)
{
    int mine, i;

    if (playing && (flags & SND_NOSTOP))
        return 0;
    mine = ++latest;
    playing = name != NULL;
    fprintf(stderr, name ? "winmm stand-in: play %s\n" : "winmm stand-in: stop\n", name);
    fflush(stderr);
    for (i = 0; name && i < 30 && latest == mine; i++)
        usleep(10000);
    if (latest == mine)
        playing = 0;
    return 1;
}
