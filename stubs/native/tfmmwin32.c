/* Stand-in for the two Windows DLL functions the program calls, for Mono (mapped by dllmap in
 * ThiefFanMissionManager.exe.config):
 *   kernel32.dll CreateHardLink  - makes the link with link(2);
 *   3rdPartyTools\DLLRebuildIBT.dll RebuildIBT - a third-party Thief 3 map tool that is not
 *     available here: it writes a .log beside the map saying so and returns nonzero. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

static char *native_path(const char *path)
{
    char *copy = strdup(path);
    for (char *p = copy; *p; p++)
        if (*p == '\\') *p = '/';
    return copy;
}

int CreateHardLink(const char *new_name, const char *existing_file, void *security)
{
    char *to = native_path(new_name), *from = native_path(existing_file);
    int ok = link(from, to) == 0;
    free(to);
    free(from);
    return ok;
}

int RebuildIBT(const char *cbt_file, const char *maps_dir)
{
    char *dir = native_path(maps_dir), *name = native_path(cbt_file);
    size_t len = strlen(dir) + strlen(name) + 8;
    char *log = malloc(len);
    for (char *p = name; *p; p++)
        if (*p >= 'A' && *p <= 'Z') *p += 'a' - 'A';
    char *dot = strrchr(name, '.');
    if (dot) *dot = 0;
    snprintf(log, len, "%s/%s.log", dir, name);
    FILE *f = fopen(log, "w");
    if (f) {
        fprintf(f, "The IBT rebuild tool is not available on this system; %s was not rebuilt.\n", cbt_file);
        fclose(f);
    }
    free(log);
    free(name);
    free(dir);
    return 1;
}
