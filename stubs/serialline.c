/*
 * Stand-in for the serial line (the one non-Visual Basic file): a preload library for Mono.
 * - Windows names serial ports COMn whatever the current directory; Mono opens "COMn" as a file
 *   name relative to it. Here "COMn" opens $INFRAVIEW_SERIAL_DIR/COMn, where the start script
 *   links each device stand-in's pseudo-terminal.
 * - A pseudo-terminal has no modem lines; Mono asks for them when it opens a port. Those
 *   requests are answered as if the lines were there.
 * - Windows returns at once from a read of no bytes; Mono first waits for a byte to arrive. The
 *   program reads only the bytes already waiting, so a port's wait for input returns at once:
 *   a read of none gives 0, and a read of some finds them there.
 * Build: gcc -shared -fPIC -o serialline.so serialline.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <poll.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

/* The descriptors of the open ports. */
static char is_port[4096];

/* "COM" followed by digits only: the path of the device in the stand-ins' folder. */
static const char *device_path(const char *path, char *buffer, size_t size)
{
    const char *dir = getenv("INFRAVIEW_SERIAL_DIR");
    if (dir == NULL || strncmp(path, "COM", 3) != 0 || path[3] == '\0')
        return path;
    for (const char *p = path + 3; *p; p++)
        if (*p < '0' || *p > '9')
            return path;
    snprintf(buffer, size, "%s/%s", dir, path);
    return buffer;
}

static int real_open(const char *name, const char *given, const char *path, int flags, mode_t mode)
{
    int (*next)(const char *, int, ...) = (int (*)(const char *, int, ...))dlsym(RTLD_NEXT, name);
    int fd = next(path, flags, mode);
    if (fd >= 0 && fd < (int)sizeof is_port)
        is_port[fd] = path != given;
    return fd;
}

#define OPEN_WRAPPER(name)                                          \
    int name(const char *path, int flags, ...)                      \
    {                                                               \
        char buffer[4096];                                          \
        mode_t mode = 0;                                            \
        if (flags & (O_CREAT | O_TMPFILE)) {                        \
            va_list args;                                           \
            va_start(args, flags);                                  \
            mode = va_arg(args, mode_t);                            \
            va_end(args);                                           \
        }                                                           \
        return real_open(#name, path, device_path(path, buffer, sizeof buffer), flags, mode); \
    }

OPEN_WRAPPER(open)
OPEN_WRAPPER(open64)

int __open_2(const char *path, int flags)
{
    char buffer[4096];
    return real_open("open", path, device_path(path, buffer, sizeof buffer), flags, 0);
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*next)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (next == NULL)
        next = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = next(fd, request, arg);
    if (result == -1 && (errno == ENOTTY || errno == EINVAL) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        return 0;
    }
    return result;
}

int poll(struct pollfd *fds, nfds_t count, int timeout)
{
    static int (*next)(struct pollfd *, nfds_t, int);
    if (next == NULL)
        next = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (count == 1 && fds[0].fd >= 0 && fds[0].fd < (int)sizeof is_port && is_port[fds[0].fd] &&
        (fds[0].events & POLLIN)) {
        fds[0].revents = POLLIN;
        return 1;
    }
    return next(fds, count, timeout);
}

int close(int fd)
{
    static int (*next)(int);
    if (next == NULL)
        next = (int (*)(int))dlsym(RTLD_NEXT, "close");
    if (fd >= 0 && fd < (int)sizeof is_port)
        is_port[fd] = 0;
    return next(fd);
}
