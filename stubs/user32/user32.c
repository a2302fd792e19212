/* Stand-in for the Windows DLL user32 (SetCursorPos, which Form2 calls to put the mouse
   pointer on the dialog). A plain stand-in: the pointer is a device of the host system, so it
   reports success and leaves the pointer where it is. Built as libuser32.so by
   src/WindowsApplication1.vbproj and mapped to "user32" by src/App.config. */
int SetCursorPos(int x, int y)
{
    (void)x;
    (void)y;
    return 1;
}
