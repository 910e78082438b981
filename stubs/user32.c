/* Stand-in for Windows' user32.dll, which this machine lacks: RegisterHotKey only.
   It answers nonzero, success; no key is grabbed. */
int RegisterHotKey(void *hwnd, int id, int modifiers, int key)
{
    return 1;
}
