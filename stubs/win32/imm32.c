/* Stand-in for imm32.dll under Mono on Linux: the IME functions that 007 frmEnt_Bank.vb declares
   (handles typed Long, 64-bit). Mono's Windows Forms leaves input methods to the desktop, so this
   changes nothing: a window's input context is named by the window's handle and each call returns
   what success returns. Built by Directory.Build.targets into libimm32.so. */
#include <stdint.h>

int64_t ImmGetContext(int64_t hwnd) { return hwnd; }
int64_t ImmReleaseContext(int64_t hwnd, int64_t himc) { return 1; }
int64_t ImmSetOpenStatus(int64_t himc, int64_t open) { return 1; }
int64_t ImmSetConversionStatus(intptr_t himc, int32_t conversion, int32_t sentence) { return 1; }
