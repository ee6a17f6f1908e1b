/* Stand-in for the two Kernel32.dll functions that Flash-Cards calls, LoadLibrary and FreeLibrary,
   for Mono on Linux: they really load and free the named shared library. Built as libKernel32.so
   beside the program with an rpath of $ORIGIN, so a library placed there (rapi.dll) is found.
   The program's App.config maps Kernel32.dll to this file. */
#include <dlfcn.h>
#include <stdint.h>

intptr_t LoadLibrary(const char *file_name)
{
    return (intptr_t)dlopen(file_name, RTLD_NOW);
}

int FreeLibrary(intptr_t module)
{
    return dlclose((void *)module) == 0;
}
