/*
 * Stand-in for the Windows shell32 folder dialog that the upgrade wizard (005) declares
 * (SHBrowseForFolderA, SHGetPathFromIDListA), built as libshell32.so: the folder chooser is
 * Debian's zenity, opened on the working folder and titled with BROWSEINFO's lpszTitle; the
 * item list it answers is an index into the paths chosen so far, and Cancel answers 0. The path
 * comes back with backslashes, as Windows gives it (MONO_IOMAP=all lets the program use it).
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
    int32_t hOwner, pidlRoot;
    char *pszDisplayName, *lpszTitle;
    int32_t ulFlags, lpfn, lParam, iImage;
} BROWSEINFO;

#define MAXPATHS 64
static char *paths[MAXPATHS];
static int npaths;

int32_t SHBrowseForFolderA(BROWSEINFO *bi)
{
    char cmd[1024], path[4096];
    const char *title = bi && bi->lpszTitle ? bi->lpszTitle : "";
    /* the title goes to zenity through the environment, so no quoting is needed */
    setenv("SHELL32_STUB_TITLE", title, 1);
    snprintf(cmd, sizeof cmd, "zenity --file-selection --directory --filename=\"$PWD/\" --title=\"$SHELL32_STUB_TITLE\" 2>/dev/null");
    FILE *p = popen(cmd, "r");
    if (!p) return 0;
    int got = fgets(path, sizeof path, p) != NULL;
    if (pclose(p) != 0 || !got) return 0;
    path[strcspn(path, "\n")] = 0;
    if (!*path || npaths == MAXPATHS) return 0;
    paths[npaths++] = strdup(path);
    return npaths;
}

int32_t SHGetPathFromIDListA(int32_t pidl, char *buffer)
{
    if (pidl < 1 || pidl > npaths || !buffer) return 0;
    strcpy(buffer, paths[pidl - 1]);
    for (char *c = buffer; *c; c++) if (*c == '/') *c = '\\';
    return 1;
}
