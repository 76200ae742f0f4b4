/* Stand-in for Windows XP's defrag.exe (stubs/, not part of the program), built by stubs/xp into
 * an executable named defrag, so that the program finds it by that process name:
 * "defrag X: [-a] [-f] [-v]" reports on the drive's stand-in folder "X:\" from the files that it
 * holds; -v lists them too. A pass takes a second, as a real one takes its time.
 * It moves nothing, and exits 1 for a missing volume. */
#define _XOPEN_SOURCE 500
#include <ftw.h>
#include <stdio.h>
#include <string.h>
#include <unistd.h>

static int files, base;
static long long bytes;

static int tally(const char *path, const struct stat *st, int type, struct FTW *ftw)
{
    if (type == FTW_F) files++, bytes += st->st_size;
    return 0;
}

static int list(const char *path, const struct stat *st, int type, struct FTW *ftw)
{
    if (type == FTW_F) printf("    %s (%lld bytes)\n", path + base, (long long)st->st_size);
    return 0;
}

int main(int argc, char **argv)
{
    char dir[4096];
    int i, defragment = 0, verbose = 0;
    if (argc < 2) return 1;
    for (i = 2; i < argc; i++) {
        if (strcmp(argv[i], "-f") == 0) defragment = 1;
        if (strcmp(argv[i], "-v") == 0) verbose = 1;
    }
    snprintf(dir, sizeof dir, "%s\\/", argv[1]);
    base = strlen(dir);
    if (access(dir, F_OK) != 0) {
        printf("The volume %s could not be found.\n", argv[1]);
        return 1;
    }
    printf("%s report for volume %s\n", defragment ? "Defragmentation" : "Analysis", argv[1]);
    nftw(dir, tally, 16, FTW_PHYS);
    printf("    Files      = %d\n    Used space = %lld bytes\n", files, bytes);
    if (verbose) nftw(dir, list, 16, FTW_PHYS);
    fflush(stdout);
    sleep(1);
    if (defragment) printf("Defragmentation of %s complete.\n", argv[1]);
    return 0;
}
