/* Stand-in: LD_PRELOAD shim for the till's serial ports (SerialPort1 serial receipt printer,
   SerialPort3 customer display) when they are socat ptys (stubs/serial.sh) instead of COM ports.
   Mono 6.8's SerialPort.Open always sets DTR/RTS through the modem-line ioctls, which a pty
   refuses ("Inappropriate ioctl for device"); a pty has no modem lines, so this lets
   TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC succeed there (TIOCMGET reports no line set).
   Built at run time by stubs/serial.sh (gcc -shared -fPIC -o ttyshim.so ttyshim.c -ldl). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long req, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, req);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && errno == ENOTTY && isatty(fd) &&
        (req == TIOCMGET || req == TIOCMSET || req == TIOCMBIS || req == TIOCMBIC)) {
        if (req == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return r;
}
