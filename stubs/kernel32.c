/* Stand-in for Windows' kernel32 Sleep, which frmMain declares: pauses the calling thread for the
   whole time, going on after the signals that Mono's runtime sends to its threads. */
#include <errno.h>
#include <time.h>

void Sleep(unsigned int milliseconds)
{
    struct timespec pause = { milliseconds / 1000, milliseconds % 1000 * 1000000L };
    while (nanosleep(&pause, &pause) == -1 && errno == EINTR)
        ;
}
