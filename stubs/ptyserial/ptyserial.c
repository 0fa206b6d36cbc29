/* Stand-in for a serial port's hardware: an LD_PRELOAD library that lets Mono's SerialPort run on a
 * pseudo-terminal. Only where the call fails on a pseudo-terminal, the modem-line ioctls succeed (a
 * pseudo-terminal has no modem lines; TIOCMGET reports none) and tcsetattr accepts a character size
 * and parity that a pseudo-terminal can't keep (it always stays at 8 bits without parity). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <termios.h>

static int is_pty(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real(fd, request, arg);
    if (result == -1 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) && is_pty(fd)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}

int tcsetattr(int fd, int action, const struct termios *settings)
{
    static int (*real)(int, int, const struct termios *);
    if (!real)
        real = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    int result = real(fd, action, settings);
    if (result == -1 && errno == EINVAL && is_pty(fd)) {
        struct termios kept = *settings;
        kept.c_cflag = (kept.c_cflag & ~(CSIZE | PARENB | PARODD)) | CS8;
        result = real(fd, action, &kept);
    }
    return result;
}
