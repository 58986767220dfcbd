/* Stand-in for user32.dll under Mono on Linux: the window-manager functions that the code declares
   (002 ModuleShare.vb, 006 ModuleApplication.vb/STDMod1.vb, 007 ModuleMessages.vb, ModuleZaimuShare.2.vb,
   ClassMenu.vb). Windows Forms on Mono draws its own windows, so this window manager changes nothing:
   each call returns what success returns; it knows no windows by name, and a window's system menu is
   named by the window's handle and holds no items of its own. Built by Directory.Build.targets into libuser32.so. */
#include <stdint.h>

intptr_t SendMessage(intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam) { return 0; }
intptr_t SendMessageA(intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam) { return 0; }
int32_t PostMessage(intptr_t hwnd, int32_t msg, int32_t wparam, int32_t lparam) { return 1; }
intptr_t FindWindow(const char *cls, const char *title) { return 0; }
int32_t SetForegroundWindow(intptr_t hwnd) { return 1; }
int32_t SetWindowPos(int32_t hwnd, int32_t after, int32_t x, int32_t y, int32_t cx, int32_t cy, int32_t flags) { return 1; }
intptr_t GetSystemMenu(intptr_t hwnd, int32_t revert) { return hwnd; }
int32_t GetMenuItemCount(intptr_t menu) { return 0; }
int64_t RemoveMenu(intptr_t menu, uint32_t position, uint32_t flags) { return 1; }
int32_t DrawMenuBar(intptr_t hwnd) { return 1; }
