/* Stand-in for shell32.dll's ShellExecuteA, which Mono looks up here as libshell32.so (C, since a
 * native library is what P/Invoke reaches). It reads lpDirectory and lpFile as Windows paths
 * (backslashes as separators, letters in any case), starts that file in that folder with
 * lpParameters as its arguments without waiting, and returns 42 when it started, 2 when the file
 * isn't there (ERROR_FILE_NOT_FOUND). A file without the execute bit is run by /bin/sh. */
#include <dirent.h>
#include <spawn.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

/* Appends each part of the Windows path to out, matching each folder entry in any case. */
static int resolve(const char *windows_path, char *out, size_t size)
{
    char *copy = strdup(windows_path), *part, *rest = copy;
    for (char *c = copy; *c; c++) if (*c == '\\') *c = '/';
    if (strlen(out) == 0) strcpy(out, copy[0] == '/' ? "" : ".");
    int found = 1;
    while (found && (part = strtok_r(rest, "/", &rest)) != NULL) {
        DIR *dir = opendir(strlen(out) ? out : "/");
        struct dirent *entry;
        found = 0;
        while (dir && (entry = readdir(dir)) != NULL) {
            if (strcasecmp(entry->d_name, part) == 0) {
                found = strlen(out) + strlen(entry->d_name) + 2 < size;
                if (found) { strcat(out, "/"); strcat(out, entry->d_name); }
                break;
            }
        }
        if (dir) closedir(dir);
    }
    free(copy);
    return found;
}

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters, const char *directory, int show)
{
    char folder[4096] = "", path[4096] = "";
    (void)hwnd; (void)operation; (void)show;
    if (directory && *directory && !resolve(directory, folder, sizeof folder)) return 2;
    strcpy(path, folder);
    if (!file || !resolve(file, path, sizeof path)) return 2;

    /* sh starts the game in the background and ends, so nothing waits on the game. posix_spawn,
     * unlike fork, runs none of the host runtime's fork handlers. */
    char *args = strdup(parameters ? parameters : ""), *word, *rest = args;
    char *argv[260] = { "/bin/sh", "-c", "cd \"$0\" && \"$@\" &", *folder ? folder : ".", "/bin/sh", path };
    int argc = 6;
    while (argc < 259 && (word = strtok_r(rest, " \t", &rest)) != NULL) argv[argc++] = word;
    argv[argc] = NULL;
    int shell = access(path, X_OK) != 0;
    if (!shell) memmove(argv + 4, argv + 5, (argc - 4) * sizeof *argv);

    extern char **environ;
    pid_t child;
    int started = posix_spawn(&child, "/bin/sh", NULL, NULL, argv, environ) == 0;
    free(args);
    if (!started) return 0;
    waitpid(child, NULL, 0);
    return 42;
}
