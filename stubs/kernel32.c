/* Stand-in for Windows' kernel32 Sleep, which frmMain declares: pauses the calling thread. */
#include <time.h>

void Sleep(unsigned int milliseconds)
{
    struct timespec pause = { milliseconds / 1000, milliseconds % 1000 * 1000000L };
    nanosleep(&pause, 0);
}
