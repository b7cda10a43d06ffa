/*
 * Stand-in for the Windows host: the user32, gdi32 and kernel32 functions that the program
 * calls, for running under Mono where those DLLs don't exist. AceFileShredder.exe.config maps
 * the DLL names to this library. Nothing here touches a real window: there is no Windows host.
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

#define LOGPIXELSX 88
#define LOGPIXELSY 90

/* Names registered so far, so that the same name always gets the same message number. */
static char **names;
static int name_count;

int RegisterWindowMessage(const char *name)
{
    int i;
    if (name == NULL)
        return 0;
    for (i = 0; i < name_count; i++)
        if (strcmp(names[i], name) == 0)
            return 0xC000 + i;
    if (name_count >= 0x3FFF)
        return 0;
    names = realloc(names, sizeof(char *) * (name_count + 1));
    names[name_count] = strdup(name);
    return 0xC000 + name_count++;
}

/* A screen of 96 dots per inch, Windows' default. */
int GetDeviceCaps(intptr_t hdc, int index)
{
    return (index == LOGPIXELSX || index == LOGPIXELSY) ? 96 : 0;
}

intptr_t GetDC(intptr_t hwnd) { return 1; }
int ReleaseDC(intptr_t hwnd, intptr_t hdc) { return 1; }
int SetWindowTextA(intptr_t hwnd, const char *text) { return 1; }
int BroadcastSystemMessage(int flags, int *recipients, int msg, intptr_t wparam, intptr_t lparam) { return 1; }
int PostMessageA(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam) { return 1; }
/* No window is ever found. */
intptr_t FindWindowA(const char *cls, const char *title) { return 0; }
/* WAIT_OBJECT_0: the object is signalled at once. */
int64_t WaitForSingleObject(intptr_t handle, int64_t ms) { return 0; }
