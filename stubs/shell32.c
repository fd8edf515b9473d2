/* Stand-in for shell32.dll on this machine: the shell calls MiviRio makes.
 * SHGetFileInfoA: there are no shell icons here; hIcon is left 0, so the program falls back to
 * its icon_not_found image. ShellExecuteA: 2 (file not found) for a missing file, else the file
 * is opened with xdg-open where there is one, and a value above 32 (success) is returned. */
#include <unistd.h>
#include <sys/types.h>
#include <sys/wait.h>

int SHGetFileInfoA(const char *path, int attributes, void *info, int size, int flags)
{
    (void)path; (void)attributes; (void)info; (void)size; (void)flags;
    return 0;
}

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    pid_t child;
    (void)hwnd; (void)operation; (void)parameters; (void)directory; (void)show;
    if (file == NULL || access(file, F_OK) != 0) return 2;
    child = fork();
    if (child == 0) {
        /* A grandchild opens the file, so nothing is left waiting on this process. */
        if (fork() == 0) {
            setsid();
            execlp("xdg-open", "xdg-open", file, (char *)NULL);
        }
        _exit(0);
    }
    if (child > 0) waitpid(child, NULL, 0);
    return 42;
}
