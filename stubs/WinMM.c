/* Stand-in for WinMM.dll's PlaySoundA, for systems without it (no sound device here).
   Mono loads it as libWinMM.so for Form1's Declare of "WinMM.dll". It plays nothing:
   it answers nonzero for a readable RIFF/WAVE file and zero for anything else. */
#include <stdio.h>
#include <string.h>

int PlaySoundA(const char *name, int module, int flags)
{
    char head[12];
    FILE *f = name ? fopen(name, "rb") : NULL;
    int ok;
    if (!f) return 0;
    ok = fread(head, 1, 12, f) == 12 && !memcmp(head, "RIFF", 4) && !memcmp(head + 8, "WAVE", 4);
    fclose(f);
    return ok;
}
