/* Stand-in for Windows' sound API (winmm.dll), which these machines do not have.
   Mono loads it as libwinmm.so for frmMain's `Declare Function PlaySound Lib "winmm.dll"`.
   It plays nothing: it writes the sound's name to standard error, one line a call. */
#include <stdio.h>

int PlaySound(const char *sound, int module, int flags)
{
    fprintf(stderr, "PlaySound: %s\n", sound ? sound : "(null)");
    return 1;
}
