/*
 * Stand-in for the counter hardware (the box on the slot machine that the
 * counter program talks to over the serial line).
 *
 * Run behind a pseudo-terminal:
 *   socat pty,link=COM1,raw,echo=0 EXEC:"stubs/device CODEFILE"
 *
 * Commands arrive on stdin as single ASCII letters, answers and codes go to
 * stdout:
 *   V  connection check: answer "RE01", then (after a pause, so that the
 *      answer arrives alone) start sending the codes of CODEFILE
 *   R  monitor request: start sending the codes
 *   Z  auto-play stop on, z  auto-play stop off (only logged)
 * A start request while codes are being sent does not start a second stream;
 * once the file has been sent, the next request sends it again.
 *
 * CODEFILE holds code letters (I O B b R r C c P p S E); whitespace and lines
 * starting with '#' are ignored.  Codes go out one game at a time (three I,
 * then everything up to the next I), with a pause between bursts.
 *
 * Every command received is logged, one line each, to stderr or, when the
 * environment variable DK_STUB_LOG is set, appended to that file.
 * Exits when stdin closes.
 */
#include <errno.h>
#include <poll.h>
#include <signal.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

#define REPLY "RE01"
#define REPLY_PAUSE_MS 300   /* quiet time after the reply */
#define BURST_GAP_MS 150     /* time between two bursts */

static char *codes;
static size_t ncodes;

static void logline(const char *fmt, ...)
{
    const char *path = getenv("DK_STUB_LOG");
    FILE *f = stderr;
    va_list ap;

    if (path && *path) {
        f = fopen(path, "a");
        if (!f)
            f = stderr;
    }
    fputs("device: ", f);
    va_start(ap, fmt);
    vfprintf(f, fmt, ap);
    va_end(ap);
    fputc('\n', f);
    if (f != stderr)
        fclose(f);
    else
        fflush(f);
}

static long long now_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}

static int write_all(const char *p, size_t n)
{
    while (n > 0) {
        ssize_t w = write(STDOUT_FILENO, p, n);
        if (w < 0) {
            if (errno == EINTR || errno == EAGAIN)
                continue;
            return -1;
        }
        p += w;
        n -= (size_t)w;
    }
    return 0;
}

static void load_codes(const char *path)
{
    FILE *f = fopen(path, "r");
    char line[4096];
    size_t cap = 1024;

    if (!f) {
        perror(path);
        exit(1);
    }
    codes = malloc(cap);
    while (fgets(line, sizeof line, f)) {
        const char *p = line;
        while (*p == ' ' || *p == '\t')
            p++;
        if (*p == '#')
            continue;
        for (; *p; p++) {
            if (!strchr("IOBbRrCcPpSE", *p)) {
                if (*p != ' ' && *p != '\t' && *p != '\r' && *p != '\n')
                    logline("ignoring '%c' in %s", *p, path);
                continue;
            }
            if (ncodes + 1 >= cap) {
                cap *= 2;
                codes = realloc(codes, cap);
            }
            codes[ncodes++] = *p;
        }
    }
    fclose(f);
}

/* Length of the burst starting at pos: up to three I, then all up to the next I. */
static size_t burst_len(size_t pos)
{
    size_t end = pos, is = 0;

    while (end < ncodes && codes[end] == 'I' && is < 3) {
        end++;
        is++;
    }
    while (end < ncodes && codes[end] != 'I')
        end++;
    return end - pos;
}

int main(int argc, char **argv)
{
    int sending = 0;          /* a stream is running (or about to start) */
    size_t pos = 0;           /* next code to send */
    long long next_at = 0;    /* when the next burst may go out */

    if (argc != 2) {
        fprintf(stderr, "usage: %s CODEFILE\n", argv[0]);
        return 2;
    }
    signal(SIGPIPE, SIG_IGN);
    load_codes(argv[1]);

    for (;;) {
        struct pollfd pfd = { STDIN_FILENO, POLLIN, 0 };
        int timeout = -1;
        int r;

        if (sending) {
            long long wait = next_at - now_ms();
            timeout = wait > 0 ? (int)wait : 0;
        }
        r = poll(&pfd, 1, timeout);
        if (r < 0) {
            if (errno == EINTR)
                continue;
            perror("poll");
            return 1;
        }
        if (r > 0) {
            char buf[256];
            ssize_t n = read(STDIN_FILENO, buf, sizeof buf);
            ssize_t i;

            if (n < 0 && (errno == EINTR || errno == EAGAIN))
                continue;
            if (n <= 0)
                break;          /* stdin closed */
            for (i = 0; i < n; i++) {
                char c = buf[i];
                if (c >= 0x20 && c < 0x7f)
                    logline("received %c", c);
                else
                    logline("received 0x%02x", (unsigned char)c);
                switch (c) {
                case 'V':
                    if (write_all(REPLY, strlen(REPLY)) < 0)
                        return 0;
                    /* the reply arrives alone: codes wait a little either way */
                    if (!sending) {
                        sending = 1;
                        pos = 0;
                    }
                    next_at = now_ms() + REPLY_PAUSE_MS;
                    break;
                case 'R':
                    if (!sending) {
                        sending = 1;
                        pos = 0;
                        next_at = now_ms();
                    }
                    break;
                default:        /* Z, z and anything else: logged only */
                    break;
                }
            }
            continue;
        }
        /* timeout: time for the next burst */
        if (sending && now_ms() >= next_at) {
            size_t len = burst_len(pos);
            if (len > 0 && write_all(codes + pos, len) < 0)
                return 0;
            pos += len;
            next_at = now_ms() + BURST_GAP_MS;
            if (pos >= ncodes)
                sending = 0;
        }
    }
    return 0;
}
