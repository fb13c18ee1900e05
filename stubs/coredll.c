/* Stand-in for coredll.dll, the handheld's system library, as loaded by Mono for ProcessInfo's
   DllImport: only CreateProcess, which starts the named program with the given command line
   and returns at once, nonzero when it started. The program is looked for in the working
   folder first, then on the PATH. */
#include <spawn.h>
#include <sys/types.h>

extern char **environ;

int CreateProcess(const char *image, const char *cmdLine, void *processAttributes,
                  void *threadAttributes, int inheritHandles, int creationFlags,
                  void *environment, void *currentDir, unsigned char *startupInfo,
                  void *processInfo)
{
    pid_t pid;
    char *argv[] = {(char *)image, (char *)cmdLine, 0};
    return posix_spawn(&pid, image, 0, 0, argv, environ) == 0
        || posix_spawnp(&pid, image, 0, 0, argv, environ) == 0;
}
