/* Stand-in for Windows' user32.dll, which can't be had here: only WinHelpA, which reports on
   standard error the help file and command it was asked for, and returns whether that file
   exists (backslashes in its path read as slashes). */
#include <stdio.h>
#include <unistd.h>

int WinHelpA(int hWnd, const char *lpszHelp, unsigned int uCommand, const char *dwData)
{
    char path[4096];
    int i;

    snprintf(path, sizeof path, "%s", lpszHelp);
    for (i = 0; path[i] != '\0'; i++)
        if (path[i] == '\\')
            path[i] = '/';
    fprintf(stderr, "WinHelpA: %s command %u\n", lpszHelp, uCommand);
    fflush(stderr);
    return access(path, F_OK) == 0;
}
