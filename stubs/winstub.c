/* Stand-in for the Windows DLLs user32 (SetWindowPos) and WINMM (timeGetTime), which Mono cannot
   load here: App.exe.config maps both to this library. */
#include <time.h>

int SetWindowPos(void *hWnd, int hWndInsertAfter, int x, int y, int cx, int cy, unsigned flags)
{
    return 1; /* the window stays as it is */
}

unsigned timeGetTime(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (unsigned)(now.tv_sec * 1000u + now.tv_nsec / 1000000);
}
