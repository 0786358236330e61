/*
 * Stands in for the Windows host libraries (user32, kernel32, winmm) that the
 * counter program calls through Declare lines.  The same source is built into
 * libuser32.so, libkernel32.so and libwinmm.so beside the exe, where Mono
 * finds them:
 *   gcc -shared -fPIC -o libuser32.so   stubs/winapi.c
 *   gcc -shared -fPIC -o libkernel32.so stubs/winapi.c
 *   gcc -shared -fPIC -o libwinmm.so    stubs/winapi.c
 *
 * There is no window manager hook on this host: SetWindowsHookEx hands back a
 * handle so that the message box is still shown, and the window calls do
 * nothing.  PlaySound logs the sound it was asked to play, to stderr or, when
 * the environment variable DK_STUB_LOG is set, appended to that file.
 */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <sys/syscall.h>
#include <unistd.h>

/* user32 */

int SetWindowsHookExA(int idHook, void *lpfn, void *hmod, int dwThreadId)
{
    (void)idHook; (void)lpfn; (void)hmod; (void)dwThreadId;
    return 1;
}

int UnhookWindowsHookEx(int hHook)
{
    (void)hHook;
    return 1;
}

void *GetWindowLongA(void *hwnd, int nIndex)
{
    (void)hwnd; (void)nIndex;
    return NULL;
}

int SetWindowPos(void *hwnd, void *after, int x, int y, int cx, int cy, int flags)
{
    (void)hwnd; (void)after; (void)x; (void)y; (void)cx; (void)cy; (void)flags;
    return 1;
}

/* kernel32 */

int GetCurrentThreadId(void)
{
    return (int)syscall(SYS_gettid);
}

/* winmm */

int PlaySound(const char *name, int hmod, int flags)
{
    const char *path = getenv("DK_STUB_LOG");
    FILE *f = NULL;

    (void)hmod; (void)flags;
    if (path && *path)
        f = fopen(path, "a");
    fprintf(f ? f : stderr, "PlaySound %s\n", name ? name : "(null)");
    if (f)
        fclose(f);
    else
        fflush(stderr);
    return 1;
}

int PlaySoundA(const char *name, int hmod, int flags)
{
    return PlaySound(name, hmod, flags);
}
