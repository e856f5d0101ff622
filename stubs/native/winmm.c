/* Stand-in for the Windows DLL winmm.dll (libwinmm.so for Mono), used by DF_SOUND: it reports
   one output device, and each play call names the file on standard error and plays nothing. */
#include <stdio.h>

int waveOutGetNumDevs(void)
{
    return 1;
}

int sndPlaySoundA(const char *name, int flags)
{
    fprintf(stderr, "winmm stand-in: play %s\n", name ? name : "");
    fflush(stderr);
    return 1;
}
