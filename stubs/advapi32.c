/*
 * Stand-in for advapi32.dll, the Windows registry calls the program uses to
 * register its file type.  There is no registry here: both report success.
 */

int RegSetValueA(int hKey, const char *subKey, int type, const char *data, int cb)
{
    (void)hKey; (void)subKey; (void)type; (void)data; (void)cb;
    return 0;
}

int RegDeleteKeyA(int hKey, const char *subKey)
{
    (void)hKey; (void)subKey;
    return 0;
}
