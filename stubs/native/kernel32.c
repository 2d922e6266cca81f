/* Stand-in for the one kernel32.dll function the program declares (Module2.vb):
   GetSystemDirectoryA. Linux has no system directory of that kind; this answers with the
   program's working folder, which is where the program may write the files it keeps there. */
#include <string.h>
#include <unistd.h>

int GetSystemDirectoryA(char *buffer, int size)
{
    char path[4096];
    int n;

    if (getcwd(path, sizeof path) == NULL)
        return 0;
    n = (int)strlen(path);
    /* As on Windows: too small a buffer gets nothing and the size it needs. */
    if (buffer == NULL || n + 1 > size)
        return n + 1;
    memcpy(buffer, path, (size_t)n + 1);
    return n;
}
