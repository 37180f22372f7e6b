/* Stand-in for the Windows DLL powrprof.dll, written for the DVX project (built as libpowrprof.so).
 * SetSuspendState (Global.ShutdownPC after an encode) never suspends this machine: it only says what it
 * would do, on stderr and as a line appended to the file named by DVX_STUB_LOG if that is set. */
#include <stdio.h>
#include <stdlib.h>

int SetSuspendState(int hibernate, int forceCritical, int disableWakeEvent)
{
    const char *path = getenv("DVX_STUB_LOG");
    FILE *f = path && *path ? fopen(path, "a") : NULL;
    for (FILE *out = stderr; out; out = out == stderr ? f : NULL)
        fprintf(out, "powrprof: SetSuspendState would put the computer into %s (forceCritical=%d, disableWakeEvent=%d); not done\n",
                hibernate ? "hibernation" : "standby", forceCritical != 0, disableWakeEvent != 0);
    if (f) fclose(f);
    return 1;
}
