/* A plain stand-in for the Windows shell's ShellExecuteA (shell32.dll), which these machines
 * lack. It opens nothing: for a file or folder that exists it prints "open <file>" and reports
 * success (above 32); for one that does not it returns 2, "file not found". */
#include <stdio.h>
#include <sys/stat.h>

int ShellExecuteA(int hwnd, char *lpOperation, char *lpFile, char *lpParameters,
                  char *lpDirectory, int nShowCmd)
{
    struct stat st;
    if (lpFile == NULL || stat(lpFile, &st) != 0)
        return 2;
    printf("open %s\n", lpFile);
    fflush(stdout);
    return 42;
}
