/* Stand-in for coredll.dll, the Pocket PC's system library, which can't be had here.
 * Only the three members that the programs call. A device path (leading \) is mapped onto the
 * folder that DEVICE_ROOT names, backslashes turned into slashes. It says on standard output
 * each clip that it played and each image that it started. Built by .ci/run into libcoredll.so. */
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/pidfd.h>
#include <unistd.h>

extern char **environ;

static void map_path(const char *name, char *out, size_t size)
{
    const char *root = getenv("DEVICE_ROOT");
    char *p;

    if (name[0] == '\\')
        snprintf(out, size, "%s%s", root ? root : ".", name);
    else
        snprintf(out, size, "%s", name);
    for (p = out; *p; p++)
        if (*p == '\\')
            *p = '/';
}

int PlaySoundW(const char *name, int hModule, int flags)
{
    char path[4096];

    map_path(name, path, sizeof path);
    if (access(path, R_OK) != 0) {
        printf("coredll: missing clip %s\n", name);
        fflush(stdout);
        return 0;
    }
    printf("coredll: played %s\n", name);
    fflush(stdout);
    return 1;
}

struct process_info { int hProcess, hThread, ProcessID, ThreadID; };

int CreateProcess(const char *imageName, const char *cmdLine, void *processAttributes,
                  void *threadAttributes, int inheritHandles, int creationFlags,
                  void *environment, void *currentDir, unsigned char *si,
                  struct process_info *pi)
{
    char path[4096];
    char *argv[] = { "mono", path, (char *)cmdLine, NULL };
    pid_t pid;

    map_path(imageName, path, sizeof path);
    if (!cmdLine || !*cmdLine)
        argv[2] = NULL;
    if (access(path, R_OK) != 0 || posix_spawnp(&pid, "mono", NULL, NULL, argv, environ) != 0)
        return 0;
    /* The two handles are pidfds, which CloseHandle closes. */
    pi->hProcess = pidfd_open(pid, 0);
    pi->hThread = pidfd_open(pid, 0);
    pi->ProcessID = pid;
    printf("coredll: started %s (pid %d)\n", imageName, (int)pid);
    fflush(stdout);
    return 1;
}

/* 0 is no handle, as on the device: a failed CreateProcess leaves it in pi. */
int CloseHandle(int hObject)
{
    return hObject != 0 && close(hObject) == 0;
}
