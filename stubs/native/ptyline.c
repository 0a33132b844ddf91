/* Stand-in for the modem-control lines (DTR, RTS, CTS, DSR, CD) of a serial port, on the
   pseudo-terminal pair from socat that stands for the serial cable to Rs232MAT's fiscal printer.
   Mono's SerialPort sets DTR and RTS when it opens a port and reads CTS; a pseudo-terminal has no
   such lines and the kernel refuses those ioctls (ENOTTY), so the open fails. Preloaded
   (LD_PRELOAD=libptyline.so), this keeps the lines of each pseudo-terminal itself: those set are
   read back, and CTS, DSR and CD are on, as on a cable to a device that is ready. Every other ioctl,
   and these on any other device, go to the C library as they are. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

#define FDS 4096
static int lines[FDS];

/* The Unix98 pseudo-terminal slaves (/dev/pts/N) have the majors 136 to 143. */
static int is_pty(int fd)
{
    struct stat st;
    return fd >= 0 && fd < FDS && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) &&
           major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, request, arg);
    if (r != -1 || (errno != ENOTTY && errno != EINVAL) || !is_pty(fd)) return r;
    int *bits = (int *)arg;
    switch (request) {
    case TIOCMGET: *bits = lines[fd] | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR; return 0;
    case TIOCMSET: lines[fd] = *bits; return 0;
    case TIOCMBIS: lines[fd] |= *bits; return 0;
    case TIOCMBIC: lines[fd] &= ~*bits; return 0;
    }
    return r;
}
