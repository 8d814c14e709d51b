/*
 * Stand-in for kernel32.dll's GetDriveTypeA, the only kernel32 function the program calls
 * (Module1.GetDriveType, used by DriveListMake and DriveSearch).
 * Instead of asking Windows, it gives the real answer for this machine: a path naming an
 * existing folder, such as the "/" that Mono lists as a logical drive, is a fixed drive
 * (DRIVE_FIXED, 3); anything else, such as "C:", has no root here (DRIVE_NO_ROOT_DIR, 1).
 */
#include <sys/stat.h>

int GetDriveTypeA(const char *root)
{
	struct stat st;

	return stat(root, &st) == 0 && S_ISDIR(st.st_mode) ? 3 : 1;
}
