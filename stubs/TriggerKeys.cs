// Stand-in for the terminal's scanner trigger keys F21 and F24, which this host's keyboard cannot
// send (Mono's X11 driver hands them on as Keys.None). It starts a program's own entry point in this
// process, unchanged, and while the program runs two host keys stand for the trigger keys: pressing
// F11 gives the control that has the focus the key-down and key-up of F21 in its place, F12 those
// of F24, through the program's own message loop.
// Start: mono stubs/bin/TriggerKeys.exe <program.exe> [argument ...]
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

class TriggerKeys : IMessageFilter
{
    const int WM_KEYDOWN = 0x100, WM_KEYUP = 0x101;

    // Mono's internal XplatUI.PostMessage(IntPtr hwnd, Msg message, IntPtr wParam, IntPtr lParam).
    static readonly MethodInfo PostMessage = Array.Find(typeof(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        .GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic), m => m.Name == "PostMessage"
        && m.GetParameters().Length == 4 && m.GetParameters()[1].ParameterType.IsEnum);

    [STAThread]
    static int Main(string[] args)
    {
        if (args.Length == 0)
        {
            Console.Error.WriteLine("usage: TriggerKeys.exe <program.exe> [argument ...]");
            return 2;
        }
        string program = Path.GetFullPath(args[0]), folder = Path.GetDirectoryName(program);
        // The program's libraries and resource readers come from its own folder.
        AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
        {
            string dll = Path.Combine(folder, new AssemblyName(e.Name).Name + ".dll");
            return File.Exists(dll) ? Assembly.LoadFrom(dll) : null;
        };
        Application.AddMessageFilter(new TriggerKeys());
        MethodInfo main = Assembly.LoadFrom(program).EntryPoint;
        string[] rest = new string[args.Length - 1];
        Array.Copy(args, 1, rest, 0, rest.Length);
        object result = main.Invoke(null, main.GetParameters().Length == 0 ? null : new object[] { rest });
        return result is int code ? code : 0;
    }

    public bool PreFilterMessage(ref Message m)
    {
        if (m.Msg != WM_KEYDOWN && m.Msg != WM_KEYUP)
            return false;
        Keys key = (Keys)m.WParam.ToInt32() & Keys.KeyCode;
        Keys trigger = key == Keys.F11 ? Keys.F21 : key == Keys.F12 ? Keys.F24 : Keys.None;
        if (trigger == Keys.None)
            return false;
        Type msg = PostMessage.GetParameters()[1].ParameterType;
        PostMessage.Invoke(null, new object[] { m.HWnd, Enum.ToObject(msg, m.Msg), (IntPtr)(int)trigger, m.LParam });
        return true;
    }
}
