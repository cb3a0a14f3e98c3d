/* Stand-in for the Windows kernel32.dll: LoadLibrary and FreeLibrary, which 热键框.CreateParams
   calls. It loads a shared library by name; "User32.dll" is none here, so NULL comes back. */
#include <dlfcn.h>

void *LoadLibrary(const char *name) { return dlopen(name, RTLD_LAZY); }
int FreeLibrary(void *handle) { return dlclose(handle) == 0; }
