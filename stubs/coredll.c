/* Stand-in for the handheld's coredll.dll (MessageBeep, SystemIdleTimerReset), built as
 * libcoredll.so for Mono. Loaded with LD_PRELOAD it also lets a pseudo-terminal serve as the
 * NMEA receiver's COM port: the modem-line ioctls that Mono's SerialPort sets on Open succeed
 * on such a line, TIOCMGET reporting no lines. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <stdio.h>
#include <sys/ioctl.h>

int MessageBeep(unsigned int type)
{
    fprintf(stderr, "MessageBeep(%u)\a\n", type);
    return 1;
}

void SystemIdleTimerReset(void)
{
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, request, arg);
    if (r < 0 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return r;
}
