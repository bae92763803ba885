/* Stand-in for Windows' CreateProcess starting a batch file through cmd.exe (007 frmUninstall.vb:
   Shell of Uninstall.bat; 005 Installer1.vb: Process.Start of Del.bat). Linux runs no batch file,
   so this library, preloaded into a program by its start command (LD_PRELOAD=bin/libwinexec.so),
   lets a *.bat or *.cmd file count as runnable (access with X_OK, which Mono asks before it starts
   a file) and starts it as "cmd.exe /c file args" (the cmd.exe stand-in, first on PATH). Every
   other call goes on to the C library unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

static int is_batch(const char *path)
{
    size_t n = path ? strlen(path) : 0;
    return n > 4 && (strcasecmp(path + n - 4, ".bat") == 0 || strcasecmp(path + n - 4, ".cmd") == 0);
}

int access(const char *path, int mode)
{
    static int (*next)(const char *, int);
    if (!next)
        next = (int (*)(const char *, int))dlsym(RTLD_NEXT, "access");
    return next(path, is_batch(path) ? mode & ~X_OK : mode);
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    static int (*next)(const char *, char *const[], char *const[]);
    int argc = 0, i;
    char **args;
    if (!next)
        next = (int (*)(const char *, char *const[], char *const[]))dlsym(RTLD_NEXT, "execve");
    if (!is_batch(path))
        return next(path, argv, envp);
    while (argv && argv[argc])
        argc++;
    args = calloc(argc + 3, sizeof *args);
    if (!args)
        return -1;
    args[0] = "cmd.exe";
    args[1] = "/c";
    args[2] = (char *)path;
    for (i = 1; i < argc; i++)
        args[i + 2] = argv[i];
    return execvpe("cmd.exe", args, envp);
}
