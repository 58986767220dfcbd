/* Stand-in for shell32.dll under Mono on Linux: FindExecutableA, which 007 ModuleZaimu.vb declares from
   "Shell32" (the file is named Shell32.c so that the build makes libShell32.so, the name Mono looks for).
   There is no table of file associations here, so every file gets the "no association" result,
   SE_ERR_NOASSOC (31), and the result buffer is left as it came. Built by Directory.Build.targets. */
#include <stdint.h>

int32_t FindExecutableA(const char *file, const char *dir, char *result) { return 31; }
