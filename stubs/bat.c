/* Stand-in for Windows XP's association of .bat files with cmd.exe (stubs/, not part of the
 * program): a preload library that stubs/xp builds. For a path ending in ".bat" it lets
 * access(X_OK) succeed and turns execve into a run of the cmd stand-in (XP_CMD) with that path. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

static int is_bat(const char *path)
{
    size_t n = path ? strlen(path) : 0;
    return n > 4 && strcasecmp(path + n - 4, ".bat") == 0;
}

int access(const char *path, int mode)
{
    int (*real)(const char *, int) = dlsym(RTLD_NEXT, "access");
    return real(path, is_bat(path) ? R_OK : mode);
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    int (*real)(const char *, char *const[], char *const[]) = dlsym(RTLD_NEXT, "execve");
    char *cmd = getenv("XP_CMD");
    char *const run[] = {cmd, (char *)path, NULL};
    return is_bat(path) && cmd ? real(cmd, run, envp) : real(path, argv, envp);
}
