/* Stand-in for user32.dll on machines without Windows. SELDATIX (SELDATIX/src/modManFiles.vb)
   polls GetAsyncKeyState inside its drawing loops to let Escape or a mouse button stop a redraw.
   There is no global keyboard state to read here, so every key is reported as up (0). */
unsigned short GetAsyncKeyState(int vKey)
{
    (void)vKey;
    return 0;
}
