/* Stand-in for coredll.Dll, the Windows CE device's own system library. It holds the one call the
   programs make, CreateProcess: it starts a program of this machine, does not wait for it, and
   fills in its PROCESS_INFORMATION. Built with gcc as coredll.Dll beside the exes. */
#include <fcntl.h>
#include <pthread.h>
#include <signal.h>
#include <stdint.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

typedef struct { int hProcess, hThread, dwProcessId, dwThreadId; } PROCESS_INFORMATION;

/* Waits in the background for a started program to end, so that it leaves no zombie behind. */
static void *Reap(void *pid)
{
    waitpid((pid_t)(intptr_t)pid, NULL, 0);
    return NULL;
}

int CreateProcess(const char *imageName, const char *cmdLine, void *processAttributes,
                  void *threadAttributes, int inheritHandles, int creationFlags, void *environment,
                  void *currentDir, unsigned char *startupInfo, PROCESS_INFORMATION *pi)
{
    char path[4096];
    size_t n;
    int fds[2], failed = 0;
    pid_t pid;
    pthread_t reaper;

    if (imageName == NULL || imageName[0] == 0 || strlen(imageName) >= sizeof path) return 0;
    strcpy(path, imageName);
    for (n = 0; path[n]; n++)
        if (path[n] == '\\') path[n] = '/';
    /* NAME.exe with no such file: the program is NAME, looked up on PATH */
    if (n > 4 && strcasecmp(path + n - 4, ".exe") == 0 && access(path, F_OK) != 0) path[n - 4] = 0;

    /* The pipe closes unread when exec succeeds; a failed exec writes to it. */
    if (pipe(fds) != 0) return 0;
    pid = fork();
    if (pid < 0) {
        close(fds[0]);
        close(fds[1]);
        return 0;
    }
    if (pid == 0) {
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
    close(fds[1]);
    if (read(fds[0], &failed, sizeof failed) <= 0) failed = 0;
    close(fds[0]);
    if (failed) {
        waitpid(pid, NULL, 0);
        return 0;
    }
    if (pthread_create(&reaper, NULL, Reap, (void *)(intptr_t)pid) == 0) pthread_detach(reaper);
    if (pi != NULL) {
        pi->hProcess = pi->hThread = pid;
        pi->dwProcessId = pi->dwThreadId = pid;
    }
    return 1;
}
