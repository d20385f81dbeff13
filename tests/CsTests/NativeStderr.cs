/*
 * Captures what native code writes to file descriptor 2 while an action runs. It points that
 * descriptor at a temporary file, then reads the file back and deletes it.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;

/// <summary>What the stand-in writes to stderr while an action runs.</summary>
static class NativeStderr
{
    [DllImport("libc")] static extern int dup(int fd);
    [DllImport("libc")] static extern int dup2(int fd, int fd2);
    [DllImport("libc")] static extern int close(int fd);

    public static string Of(Action action)
    {
        string path = Path.GetTempFileName();
        int saved = dup(2);
        using (var file = new FileStream(path, FileMode.Open, FileAccess.Write))
        {
            dup2((int)file.SafeFileHandle.DangerousGetHandle(), 2);
            // The finally block puts the saved descriptor back even if the action throws, then
            // closes the copy.
            try { action(); }
            finally { dup2(saved, 2); close(saved); }
        }
        string text = File.ReadAllText(path);
        File.Delete(path);
        return text;
    }
}
