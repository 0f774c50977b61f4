/* Stand-in for the two Windows DLLs the program declares (kernel32 GetTickCount, winmm
   timeGetTime and timeBeginPeriod), which do not exist off Windows. Mapped for Mono by
   src/App.config; built into the output folder by src/RalnoFen.vbproj. */
#include <stdint.h>
#include <time.h>

static int64_t milliseconds(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (int64_t)now.tv_sec * 1000 + now.tv_nsec / 1000000;
}

int32_t GetTickCount(void) { return (int32_t)milliseconds(); }
int64_t timeGetTime(void) { return (uint32_t)milliseconds(); }
int64_t timeBeginPeriod(void) { return 0; }
