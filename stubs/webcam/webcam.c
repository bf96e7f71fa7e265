/*
 * Stand-in for the webcam driver functions that Windows gives WCS in avicap32.dll and
 * user32.dll. Built twice, into libavicap32.so and libuser32.so beside WCS.exe, where Mono's
 * DllImport finds them. There is one camera, at index 0, while the environment variable
 * WCS_CAMERA names a readable picture file; its frame is that file as it is at the moment of
 * WM_CAP_EDIT_COPY, put on the X clipboard as image/bmp with xclip. No window is drawn.
 */
#include <fcntl.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/wait.h>
#include <unistd.h>

#define WM_CAP 0x400
#define WM_CAP_DRIVER_CONNECT (WM_CAP + 10)
#define WM_CAP_DRIVER_DISCONNECT (WM_CAP + 11)
#define WM_CAP_EDIT_COPY (WM_CAP + 30)
#define WM_CAP_SET_PREVIEW (WM_CAP + 50)
#define WM_CAP_SET_PREVIEWRATE (WM_CAP + 52)
#define WM_CAP_SET_SCALE (WM_CAP + 53)

extern char **environ;

/* The camera's picture file while it is readable, else NULL. */
static const char *camera_file(void)
{
    const char *file = getenv("WCS_CAMERA");
    return file != NULL && access(file, R_OK) == 0 ? file : NULL;
}

/* Puts the picture on the clipboard; xclip's first process ends once it owns the selection. */
static void copy_frame(const char *file)
{
    char *argv[] = {"xclip", "-selection", "clipboard", "-t", "image/bmp", "-i", (char *)file, NULL};
    posix_spawn_file_actions_t actions;
    pid_t pid;
    posix_spawn_file_actions_init(&actions);
    posix_spawn_file_actions_addopen(&actions, 1, "/dev/null", O_WRONLY, 0);
    posix_spawn_file_actions_addopen(&actions, 2, "/dev/null", O_WRONLY, 0);
    if (posix_spawnp(&pid, "xclip", &actions, NULL, argv, environ) == 0)
        waitpid(pid, NULL, 0);
    posix_spawn_file_actions_destroy(&actions);
}

int capGetDriverDescriptionA(short index, char *name, int name_size, char *version, int version_size)
{
    const char *file = camera_file();
    if (index != 0 || file == NULL)
        return 0;
    /* Padded with spaces up to the buffer's end, so that a trimmed string is the plain name. */
    int n = snprintf(name, name_size, "Stand-in camera showing %s", file);
    for (int i = n; i < name_size - 1; i++)
        name[i] = ' ';
    snprintf(version, version_size, "%-*s", version_size - 1, "1.0");
    return 1;
}

int capCreateCaptureWindowA(const char *title, int style, int x, int y, int width, short height,
                            int parent, int id)
{
    static int windows = 0;
    return ++windows;
}

int SendMessageA(int window, int message, int wparam, void *lparam)
{
    const char *file = camera_file();
    switch (message) {
    case WM_CAP_DRIVER_CONNECT:
        return wparam == 0 && file != NULL;
    case WM_CAP_EDIT_COPY:
        if (file == NULL)
            return 0;
        copy_frame(file);
        return 1;
    case WM_CAP_DRIVER_DISCONNECT:
    case WM_CAP_SET_SCALE:
    case WM_CAP_SET_PREVIEWRATE:
    case WM_CAP_SET_PREVIEW:
        return 1;
    default: /* the video source, format and display dialogs: nothing to show */
        return 0;
    }
}

int DestroyWindow(int window)
{
    return 1;
}
