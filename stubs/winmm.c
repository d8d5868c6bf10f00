/* Stand-in for PlaySound of winmm.dll, whose sound device cannot be had here. Built as
   libwinmm.so beside Boggle.exe, where Mono finds it for winmm.dll. With SND_MEMORY it takes a
   RIFF WAVE image and answers TRUE, playing it on no device; anything else answers FALSE. */
#include <string.h>

#define SND_MEMORY 0x4

int PlaySound(const unsigned char *data, void *hMod, int flags)
{
    (void)hMod;
    if (!(flags & SND_MEMORY) || data == NULL)
        return 0;
    return memcmp(data, "RIFF", 4) == 0 && memcmp(data + 8, "WAVE", 4) == 0;
}
