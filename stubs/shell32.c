/* Stand-in for Windows' shell32.dll, which this machine lacks: SHGetFileInfo only.
   It answers 0, no file information, so the entry is drawn without an icon. */
void *SHGetFileInfo(const char *path, int attributes, void *info, int size, int flags)
{
    return 0;
}
