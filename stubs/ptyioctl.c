/* A stand-in for the modem-line requests of a serial line, for Mono on a pseudo-terminal.
   Mono's SerialPort.Open sets DTR and RTS with TIOCMBIS/TIOCMBIC, which a pty refuses
   ("Inappropriate ioctl for device"). Preloaded (LD_PRELOAD), this ioctl answers the modem-line
   requests with success and passes every other request on to the C library.
   Build: gcc -shared -fPIC -o ptyioctl.so ptyioctl.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*next)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (request == TIOCMBIS || request == TIOCMBIC || request == TIOCMSET)
        return 0;
    if (request == TIOCMGET) {
        if (arg) *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        return 0;
    }
    if (!next) next = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    return next(fd, request, arg);
}
