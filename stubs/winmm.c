/* Stand-in for the Windows DLL winmm.dll: gives timeGetTime, which Form76 declares from it,
   so its Wait runs under Mono. Built into libwinmm.so beside the exe, where Mono looks for
   winmm.dll. */
#include <time.h>

/* Milliseconds from a monotonic clock, as a 32-bit DWORD that wraps like the Windows one. */
unsigned int timeGetTime(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (unsigned int)(t.tv_sec * 1000L + t.tv_nsec / 1000000L);
}
