/* Stand-in for the Windows shell's shell32.dll (a host program): Mono loads this library for the
   program's SHChangeNotify call after a file association changes. There is no shell to notify here,
   so the call is only written to VPKVIEWER_STUBLOG (or standard error). */
#include <stdio.h>
#include <stdlib.h>

void SHChangeNotify(int eventId, unsigned int flags, void *item1, void *item2)
{
    const char *name = getenv("VPKVIEWER_STUBLOG");
    FILE *log = name ? fopen(name, "a") : stderr;
    if (!log) return;
    fprintf(log, "SHChangeNotify 0x%x 0x%x\n", eventId, flags);
    if (log != stderr) fclose(log);
}
