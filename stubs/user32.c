/*
 * Stand-in for the Windows window-menu API of user32.dll, for running under Mono.
 * Only the four functions that AlarmForm.OnLoad calls are here. A window has no system
 * menu on this platform: GetSystemMenu gives no menu (0), GetMenuItemCount gives -1 for
 * that handle, as it does for an invalid handle on Windows, and RemoveMenu and
 * DrawMenuBar change nothing. Built as libuser32.dll.so beside the program, where Mono
 * finds it for DllImport("user32.dll").
 */
#include <stdint.h>

intptr_t GetSystemMenu(intptr_t hWnd, int bRevert)
{
    (void)hWnd;
    (void)bRevert;
    return 0;
}

int GetMenuItemCount(intptr_t hMenu)
{
    (void)hMenu;
    return -1;
}

int RemoveMenu(intptr_t hMenu, int nPosition, int wFlags)
{
    (void)hMenu;
    (void)nPosition;
    (void)wFlags;
    return 0;
}

int DrawMenuBar(intptr_t hWnd)
{
    (void)hWnd;
    return 0;
}
