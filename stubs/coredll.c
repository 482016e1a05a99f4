/* Stand-in for the device's system library Coredll (Windows CE), built into libCoredll.so beside
   the program so that its Declare ... Lib "Coredll" calls resolve under Mono. This machine has no
   device windows and no device to reset. */
#include <stdio.h>
#include <sys/stat.h>

/* No window of any class and title exists here. */
int FindWindow(const char *lpClassName, const char *lpWindowName) { return 0; }

int SendMessage(int hWnd, int wMsg, int wParam, int lParam) { return 0; }

/* The path's attributes as the file system has them: a folder 0x10, a file 0x80, missing -1. */
int GetFileAttributes(const char *lpFileName)
{
    struct stat s;
    if (stat(lpFileName, &s) != 0) return -1;
    return S_ISDIR(s.st_mode) ? 0x10 : 0x80;
}

/* Asked for a soft reset, it says so and resets nothing. */
int KernelIoControl(int dwIoControlCode, const char *lpInBuf, int nInBufSize, const char *lpOutBuf,
                    int nOutBufSize, int lpBytesReturned)
{
    fprintf(stderr, "KernelIoControl 0x%X: soft reset asked for\n", dwIoControlCode);
    return 1;
}
