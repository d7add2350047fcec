/* Stand-in for GetDiskSerial.dll, the Windows library that reads the hard disk's serial
   number, which can't be had here. It exports only GetSerialNumber, the one function that the
   program calls: a newly allocated string holding the first 20 characters of /etc/machine-id,
   or "None" where it can't be read. The caller's marshaller frees it. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

char *GetSerialNumber(short drive, char *regNumber)
{
    char *serial = calloc(21, 1);
    FILE *f = fopen("/etc/machine-id", "r");
    (void)drive;
    (void)regNumber;
    if (f == NULL || fgets(serial, 21, f) == NULL || serial[0] == '\n' || serial[0] == '\0')
        strcpy(serial, "None");
    serial[strcspn(serial, "\n")] = '\0';
    if (f != NULL)
        fclose(f);
    return serial;
}
