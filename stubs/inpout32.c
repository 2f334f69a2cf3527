/* Stand-in for inpout32.dll and the I/O ports it reaches, not the real driver: built as
   libinpout32.so, which Mono loads for Lib "inpout32.dll". Each port is a text file in the working
   folder, named after its number (port1164 for 0x48C): Out32 appends the value as a line, Inp32
   returns the value on the last line, or 0 where there is none. */
#include <stdio.h>
#include <stdlib.h>

static FILE *port_file(int port, const char *mode)
{
    char name[32];
    snprintf(name, sizeof name, "port%d", port);
    return fopen(name, mode);
}

void Out32(int port, int value)
{
    FILE *f = port_file(port, "a");
    if (f) {
        fprintf(f, "%d\n", value);
        fclose(f);
    }
}

int Inp32(int port)
{
    char line[64];
    int value = 0;
    FILE *f = port_file(port, "r");
    if (!f)
        return 0;
    while (fgets(line, sizeof line, f))
        value = atoi(line);
    fclose(f);
    return value;
}
