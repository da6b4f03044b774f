/* Stand-in for a serial port's driver, for the adapter stand-in's pseudo-terminal (stubs/adapter.sh).
 * Preloaded (LD_PRELOAD) only into the process that runs Form1, it makes three calls that Mono's
 * SerialPort makes answer on a pty as they do on a serial port:
 *  - setting the modem lines (DTR, RTS) succeeds, where a pty refuses them with ENOTTY;
 *  - line settings that a pty can't hold (7 data bits with no parity) are accepted;
 *  - a read of an idle port returns at once with nothing: a poll for input with no time-out
 *    reports the port readable, so the read that follows gets 0 bytes. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = dlsym(RTLD_NEXT, "ioctl");
    int result = real(fd, request, arg);
    int error = errno;
    if (result == -1 && error == ENOTTY && isatty(fd) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    errno = error;
    return result;
}

int tcsetattr(int fd, int actions, const struct termios *settings)
{
    static int (*real)(int, int, const struct termios *);
    if (!real)
        real = dlsym(RTLD_NEXT, "tcsetattr");
    int result = real(fd, actions, settings);
    int error = errno;
    if (result == -1 && error == EINVAL && isatty(fd))
        return 0;
    errno = error;
    return result;
}

int poll(struct pollfd *fds, nfds_t count, int timeout)
{
    static int (*real)(struct pollfd *, nfds_t, int);
    if (!real)
        real = dlsym(RTLD_NEXT, "poll");
    if (count != 1 || timeout >= 0 || !(fds[0].events & POLLIN) || !isatty(fds[0].fd))
        return real(fds, count, timeout);
    int result = real(fds, count, 0);
    if (result != 0)
        return result;
    fds[0].revents = POLLIN;
    return 1;
}
