/* Stand-in for kernel32.dll, which is not to be had here: Sleep and lstrlenA, the two functions
   that the program calls. Built as libkernel32.so beside the program. */
#include <errno.h>
#include <string.h>
#include <time.h>

void Sleep(unsigned int ms)
{
    struct timespec left = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&left, &left) == -1 && errno == EINTR)
        ;
}

int lstrlenA(const char *s)
{
    return s ? (int)strlen(s) : 0;
}
