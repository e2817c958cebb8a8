/* Stand-in for a serial port's modem lines (DTR, RTS, CTS, DSR, CD) on a pseudo-terminal, which has none.
 * Mono's SerialPort sets DTR/RTS when it opens a port, through ioctls that a pty answers with ENOTTY, so it refuses
 * the virtual readers (socat pty pairs). Preloaded into mono (LD_PRELOAD=.../ptymodem.so), this ioctl passes every
 * call on; only when a modem-line call (TIOCMGET/SET/BIS/BIC) fails as unsupported does it keep the lines itself.
 * Built by start.sh and .ci/run:  gcc -shared -fPIC -o ptymodem.so ptymodem.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long req, ...) {
    static int (*real)(int, unsigned long, ...);
    static int lines = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
    va_list ap;
    va_start(ap, req);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && (errno == ENOTTY || errno == EINVAL) && arg) {
        if (req == TIOCMGET) { *(int *)arg = lines; return 0; }
        if (req == TIOCMSET) { lines = *(int *)arg; return 0; }
        if (req == TIOCMBIS) { lines |= *(int *)arg; return 0; }
        if (req == TIOCMBIC) { lines &= ~*(int *)arg; return 0; }
    }
    return r;
}
