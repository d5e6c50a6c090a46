/*
 * Stand-in for the two path functions of Windows' kernel32.dll that VeltaRixLauncher
 * imports. This machine has no 8.3 short names, so both copy the path unchanged.
 * Mono maps kernel32.dll to this library through the dllmap in VeltaRixLauncher.exe.config.
 */
#include <string.h>

static int copy_path(const char *path, char *buffer, int size)
{
	int length = (int)strlen(path);
	if (length >= size)
		return length + 1;
	memcpy(buffer, path, length + 1);
	return length;
}

int GetShortPathName(const char *longPath, char *buffer, int size)
{
	return copy_path(longPath, buffer, size);
}

int GetLongPathName(const char *shortPath, char *buffer, int size)
{
	return copy_path(shortPath, buffer, size);
}
