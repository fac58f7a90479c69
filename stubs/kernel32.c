/* Native shim for the Windows "kernel32" GetTickCount under Mono on Linux.
 *
 * The program declares: Declare Function GetTickCount Lib "kernel32" () As UInteger
 * (a 32-bit DWORD, as Windows returns). Mono finds this library as libkernel32.so through
 * LD_LIBRARY_PATH. Returns milliseconds from CLOCK_MONOTONIC.
 *
 * Build: cc -shared -fPIC -o libkernel32.so kernel32.c
 */
#include <stdint.h>
#include <time.h>

uint32_t GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (uint32_t)((uint64_t)ts.tv_sec * 1000 + ts.tv_nsec / 1000000);
}
