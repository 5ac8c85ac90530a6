/* Stand-in for GetVolumeInformationA of Windows' kernel32, which Linux lacks; used by
 * 004_SellaViaSoftRegFunction (SoftwareRegistration.LaufwerksInfo). Mono loads it in kernel32's
 * place through the dllmap in SellaViaSoftRegFunction.dll.config; 004's project builds it with gcc.
 * The volume serial is the file system id (statvfs f_fsid) of the given root, or of "/" where the
 * root is a drive letter such as "C:\", folded to 32 bits. No file system flags are reported. */
#include <string.h>
#include <sys/statvfs.h>

int GetVolumeInformationA(const char *root, char *volName, unsigned int volNameSize,
                          unsigned int *serial, unsigned int *maxComponentLength,
                          unsigned int *fsFlags, char *fsName, unsigned int fsNameSize)
{
    struct statvfs st;
    if ((root == NULL || statvfs(root, &st) != 0) && statvfs("/", &st) != 0)
        return 0;
    unsigned long long id = (unsigned long long)st.f_fsid;
    if (serial) *serial = (unsigned int)(id ^ (id >> 32));
    if (maxComponentLength) *maxComponentLength = (unsigned int)st.f_namemax;
    if (fsFlags) *fsFlags = 0;
    if (volName && volNameSize > 0) volName[0] = '\0';
    if (fsName && fsNameSize > 0) fsName[0] = '\0';
    return 1;
}
