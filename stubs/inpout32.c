/* Stand-in for inpout32.dll, the Windows port I/O library: a parallel port kept in memory.
   Out32 keeps the value for its address and logs "port value" to $INPOUT32_LOG (or stderr);
   Inp32 returns the last value written to the address, 0 before any. */
#include <stdio.h>
#include <stdlib.h>

static short ports[65536];

short Inp32(short port)
{
    return ports[(unsigned short)port];
}

void Out32(short port, short value)
{
    const char *name = getenv("INPOUT32_LOG");
    FILE *log = name ? fopen(name, "a") : stderr;
    ports[(unsigned short)port] = value;
    if (log) {
        fprintf(log, "%d %d\n", port, value);
        if (log != stderr)
            fclose(log);
    }
}
