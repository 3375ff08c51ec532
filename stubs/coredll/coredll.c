/* Stand-in for coredll.Dll, the Windows CE device's own system library. It holds the one call the
   programs make, CreateProcess: it starts a program of this machine, does not wait for it, and
   fills in its PROCESS_INFORMATION. Built with gcc as coredll.Dll beside the exes. */
#include <fcntl.h>
#include <signal.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

typedef struct { int hProcess, hThread, dwProcessId, dwThreadId; } PROCESS_INFORMATION;

int CreateProcess(const char *imageName, const char *cmdLine, void *processAttributes,
                  void *threadAttributes, int inheritHandles, int creationFlags, void *environment,
                  void *currentDir, unsigned char *startupInfo, PROCESS_INFORMATION *pi)
{
    char path[4096];
    size_t n;
    int fds[2], failed = 0;
    pid_t child, pid = 0;

    if (imageName == NULL || imageName[0] == 0 || strlen(imageName) >= sizeof path) return 0;
    strcpy(path, imageName);
    for (n = 0; path[n]; n++)
        if (path[n] == '\\') path[n] = '/';
    /* NAME.exe with no such file: the program is NAME, looked up on PATH */
    if (n > 4 && strcasecmp(path + n - 4, ".exe") == 0 && access(path, F_OK) != 0) path[n - 4] = 0;

    if (pipe(fds) != 0) return 0;
    child = fork();
    if (child < 0) { close(fds[0]); close(fds[1]); return 0; }
    if (child == 0) {
        /* The program runs in a grandchild: this child ends at once and is reaped below, and the
           program, left to init, leaves no zombie behind. */
        pid_t grandchild = fork();
        if (grandchild == 0) {
            sigset_t none;
            sigemptyset(&none);
            sigprocmask(SIG_SETMASK, &none, NULL);
            close(fds[0]);
            fcntl(fds[1], F_SETFD, FD_CLOEXEC);
            setsid();
            if (cmdLine != NULL && cmdLine[0] != 0) execlp(path, path, cmdLine, (char *)NULL);
            else execlp(path, path, (char *)NULL);
            failed = 1;
            write(fds[1], &failed, sizeof failed);
            _exit(127);
        }
        write(fds[1], &grandchild, sizeof grandchild);
        _exit(0);
    }
    close(fds[1]);
    waitpid(child, NULL, 0);
    /* first the grandchild's id, then nothing when exec closed the pipe, or a failure mark */
    if (read(fds[0], &pid, sizeof pid) != sizeof pid || pid <= 0
        || read(fds[0], &failed, sizeof failed) > 0) pid = 0;
    close(fds[0]);
    if (pid == 0) return 0;
    if (pi != NULL) {
        pi->hProcess = pi->hThread = pid;
        pi->dwProcessId = pi->dwThreadId = pid;
    }
    return 1;
}
