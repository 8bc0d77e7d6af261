/*
 * Stand-in for a serial driver's line support: an LD_PRELOAD library that lets Mono's SerialPort
 * open a pseudo-terminal. Mono sets the DTR and RTS lines on Open, and a pseudo-terminal rejects
 * those requests: where the real ioctl fails for one of the four modem-line requests, this answers
 * success (and no lines set). A pseudo-terminal also keeps 8 data bits and no parity whatever it is
 * set to, which glibc's tcsetattr reports as EINVAL: on a pseudo-terminal that error is taken as
 * success, as a real port would take 7 data bits and even parity. Every other call passes through.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <termios.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    void *argp;
    int result;

    va_start(args, request);
    argp = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, argp);
    if (result != 0 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && argp)
            *(int *)argp = 0;
        return 0;
    }
    return result;
}

int tcsetattr(int fd, int actions, const struct termios *termios_p)
{
    static int (*real_tcsetattr)(int, int, const struct termios *);
    struct stat st;
    int result;

    if (!real_tcsetattr)
        real_tcsetattr = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    result = real_tcsetattr(fd, actions, termios_p);
    /* Unix98 pseudo-terminal slaves have majors 136 to 143. */
    if (result != 0 && errno == EINVAL && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode)
        && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143)
        return 0;
    return result;
}
