/* Stand-in for the Windows user32 functions that the two libraries declare.
   No windows exist here: finding gives 0 and the window calls do nothing. */
#include <stdint.h>

void *FindWindowA(const char *lpClassName, const char *lpWindowName) { return 0; }
void *FindWindowExA(void *hWnd1, void *hWnd2, const char *lpsz1, const char *lpsz2) { return 0; }
void *GetDesktopWindow(void) { return 0; }
int64_t SetForegroundWindow(void *hWnd) { return 0; }
int ShowWindow(void *hWnd, int nCmdShow) { return 0; }
int GetWindowTextLengthA(int hWnd) { return 0; }

int GetWindowTextA(void *hWnd, char *lpString, int nMaxCount)
{
    if (lpString && nMaxCount > 0) lpString[0] = 0;
    return 0;
}

int GetClassNameA(void *hWnd, char *lpClassName, int nMaxCount)
{
    if (lpClassName && nMaxCount > 0) lpClassName[0] = 0;
    return 0;
}
