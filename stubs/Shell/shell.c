/* Stand-in for the Windows shell, a host this machine lacks (see ../../README.md): user32's
   GetDesktopWindow and Shell32's ShellExecuteA, built as libuser32.so and libShell32.so, the names
   Mono looks for. ShellExecuteA opens nothing: it reports the operation and the file on stderr, or
   appends the report to the file named by SHELL_STANDIN_LOG, and returns what ShellExecute
   returns: a value over 32 when the file exists, 2 (file not found) when it does not. */
#include <stdio.h>
#include <stdlib.h>
#include <unistd.h>

int GetDesktopWindow(void)
{
    return 1;
}

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char path[4096];
    const char *log = getenv("SHELL_STANDIN_LOG");
    FILE *report = log ? fopen(log, "a") : stderr;
    int i, found;

    /* The program passes a Windows path. */
    snprintf(path, sizeof path, "%s", file ? file : "");
    for (i = 0; path[i]; i++)
        if (path[i] == '\\')
            path[i] = '/';
    found = access(path, F_OK) == 0;
    if (report) {
        fprintf(report, "ShellExecute %s \"%s\": %s\n", operation ? operation : "", path,
                found ? "opened" : "file not found");
        if (report != stderr)
            fclose(report);
    }
    return found ? 42 : 2;
}
