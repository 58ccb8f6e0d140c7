/* Stand-in for PlaySound of Windows' winmm.dll, as Sound.cs calls it: there is no sound device,
   so "playing" reads the whole file and succeeds when it can be read. A NULL name (stop) always
   succeeds. Windows paths are accepted: backslashes are taken as slashes. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

int PlaySound(const char *name, void *module, unsigned flags)
{
    char *path, *c;
    char buf[4096];
    FILE *f;
    (void)module; (void)flags;
    if (!name)
        return 1;
    path = strdup(name);
    if (!path)
        return 0;
    for (c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    f = fopen(path, "rb");
    free(path);
    if (!f)
        return 0;
    while (fread(buf, 1, sizeof buf, f) == sizeof buf)
        ;
    c = ferror(f) ? NULL : buf;
    fclose(f);
    return c != NULL;
}
