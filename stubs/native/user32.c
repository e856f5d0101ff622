/* Stand-in for the Windows DLL user32 (libuser32.so for Mono): the updater's window drag calls
   ReleaseCapture and SendMessageA. They do nothing but name the call on standard error. */
#include <stdio.h>

long long ReleaseCapture(void)
{
    fprintf(stderr, "user32 stand-in: ReleaseCapture\n");
    fflush(stderr);
    return 1;
}

int SendMessageA(int hwnd, int msg, int wparam, int lparam)
{
    fprintf(stderr, "user32 stand-in: SendMessageA msg=%d wParam=%d\n", msg, wparam);
    fflush(stderr);
    return 0;
}
