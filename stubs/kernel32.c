/* Stand-in for Windows' kernel32, built as libkernel32.so beside the program so that Mono
   finds it for init.vb's Declare Sub Sleep Lib "kernel32". Only Sleep is called. */
#include <stdint.h>
#include <time.h>

void Sleep(uint32_t milliseconds)
{
    struct timespec t = { milliseconds / 1000, (milliseconds % 1000) * 1000000L };
    nanosleep(&t, NULL);
}
