/* Stand-in for Windows' user32.dll, which this machine lacks: RegisterHotKey and DestroyIcon only.
   RegisterHotKey answers nonzero, success; no key is grabbed. DestroyIcon has no icon to free,
   since the shell32 stand-in hands out none, and answers success. */
int RegisterHotKey(void *hwnd, int id, int modifiers, int key)
{
    return 1;
}

int DestroyIcon(void *icon)
{
    return 1;
}
