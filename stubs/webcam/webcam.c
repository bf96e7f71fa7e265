/*
 * Stand-in for the webcam driver functions that Windows gives WCS in avicap32.dll and
 * user32.dll. Built twice, into libavicap32.so and libuser32.so beside WCS.exe, where Mono's
 * DllImport finds them. There is one camera, at index 0, while the environment variable
 * WCS_CAMERA names a readable picture file. While connected, the camera owns the X clipboard
 * (CLIPBOARD), as the driver hands its frames to the clipboard: a child process with its own X
 * connection answers each request at once, TARGETS with TARGETS and image/bmp, image/bmp with
 * the picture file as it is at that request, any other target with a refusal. It ends when the
 * camera is disconnected or another program takes the clipboard. No window is drawn.
 */
#include <X11/Xatom.h>
#include <X11/Xlib.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/prctl.h>
#include <sys/wait.h>
#include <unistd.h>

#define WM_CAP 0x400
#define WM_CAP_DRIVER_CONNECT (WM_CAP + 10)
#define WM_CAP_DRIVER_DISCONNECT (WM_CAP + 11)
#define WM_CAP_EDIT_COPY (WM_CAP + 30)
#define WM_CAP_SET_PREVIEW (WM_CAP + 50)
#define WM_CAP_SET_PREVIEWRATE (WM_CAP + 52)
#define WM_CAP_SET_SCALE (WM_CAP + 53)

/* The clipboard owner's process while the camera is connected, else 0. */
static pid_t owner = 0;

/* The camera's picture file while it is readable, else NULL. */
static const char *camera_file(void)
{
    const char *file = getenv("WCS_CAMERA");
    return file != NULL && access(file, R_OK) == 0 ? file : NULL;
}

/* A requestor that has gone away while being answered ends no more than that answer. */
static int ignore_error(Display *display, XErrorEvent *error)
{
    return 0;
}

/* The picture file's bytes as they are now, or NULL where it cannot be read. */
static unsigned char *read_picture(const char *file, long *size)
{
    FILE *stream = fopen(file, "rb");
    if (stream == NULL)
        return NULL;
    fseek(stream, 0, SEEK_END);
    *size = ftell(stream);
    rewind(stream);
    unsigned char *data = malloc(*size + 1);
    if (data != NULL && fread(data, 1, *size, stream) != (size_t)*size) {
        free(data);
        data = NULL;
    }
    fclose(stream);
    return data;
}

/* Answers one request for the clipboard: the property is set, or None where it is refused. */
static void answer(Display *display, XSelectionRequestEvent *request, const char *file, Atom targets, Atom bmp)
{
    XSelectionEvent reply = {SelectionNotify};
    Atom property = request->property != None ? request->property : request->target;
    reply.display = display;
    reply.requestor = request->requestor;
    reply.selection = request->selection;
    reply.target = request->target;
    reply.time = request->time;
    reply.property = None;
    if (request->target == targets) {
        Atom offered[] = {targets, bmp};
        XChangeProperty(display, request->requestor, property, XA_ATOM, 32, PropModeReplace,
                        (unsigned char *)offered, 2);
        reply.property = property;
    } else if (request->target == bmp) {
        long size;
        unsigned char *data = read_picture(file, &size);
        if (data != NULL) {
            XChangeProperty(display, request->requestor, property, bmp, 8, PropModeReplace, data, size);
            reply.property = property;
            free(data);
        }
    }
    XSendEvent(display, request->requestor, False, NoEventMask, (XEvent *)&reply);
    XFlush(display);
}

/* The child's part: takes the clipboard, tells the parent through ready, then answers until it
   loses the clipboard or is ended. */
static void own_clipboard(const char *file, int ready)
{
    Display *display = XOpenDisplay(NULL);
    if (display == NULL)
        _exit(1);
    XSetErrorHandler(ignore_error);
    Atom clipboard = XInternAtom(display, "CLIPBOARD", False);
    Atom targets = XInternAtom(display, "TARGETS", False);
    Atom bmp = XInternAtom(display, "image/bmp", False);
    Window window = XCreateSimpleWindow(display, DefaultRootWindow(display), 0, 0, 1, 1, 0, 0, 0);
    XSetSelectionOwner(display, clipboard, window, CurrentTime);
    if (XGetSelectionOwner(display, clipboard) != window)
        _exit(1);
    if (write(ready, "", 1) != 1)
        _exit(1);
    close(ready);
    for (;;) {
        XEvent event;
        XNextEvent(display, &event);
        if (event.type == SelectionRequest)
            answer(display, &event.xselectionrequest, file, targets, bmp);
        else if (event.type == SelectionClear)
            _exit(0);
    }
}

static void stop_owner(void)
{
    if (owner == 0)
        return;
    kill(owner, SIGKILL);
    waitpid(owner, NULL, 0);
    owner = 0;
}

/* Starts the clipboard's owner and returns once it holds the clipboard: 1, or 0 where it cannot. */
static int start_owner(const char *file)
{
    int pipe_ends[2];
    char held;
    stop_owner();
    if (pipe(pipe_ends) != 0)
        return 0;
    owner = fork();
    if (owner == 0) {
        /* Ends with the thread that connected the camera, as the driver ends with its program. */
        prctl(PR_SET_PDEATHSIG, SIGKILL);
        close(pipe_ends[0]);
        own_clipboard(file, pipe_ends[1]);
    }
    close(pipe_ends[1]);
    int started = owner > 0 && read(pipe_ends[0], &held, 1) == 1;
    close(pipe_ends[0]);
    if (!started && owner > 0) {
        waitpid(owner, NULL, 0);
        owner = 0;
    }
    return started;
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
        return wparam == 0 && file != NULL && start_owner(file);
    case WM_CAP_EDIT_COPY:
        return file != NULL;
    case WM_CAP_DRIVER_DISCONNECT:
        stop_owner();
        return 1;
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
