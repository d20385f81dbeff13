using System;

static partial class Program
{
    /// <summary>
    /// CommonCTLVB and CommonCTLCS: a message box answered from DEVICE_MSGBOX_ANSWERS, the file
    /// dialog with a file picked (DEVICE_FILE_PICK) and cancelled, and the wait cursor (shown on stderr).
    /// </summary>
    static void CommonCTLSection()
    {
        string buffer = new string(' ', 260);
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", "103");   // No, then the first button
        Console.WriteLine("CommonCTLVB message box (YesNo) answered: " +
            CommonCTLVB.Api.CTLMessageBox(IntPtr.Zero, "Save the data?", "Example", CommonCTLVB.Def.CTL_M_YESNO));
        Console.WriteLine("CommonCTLCS message box (RetryCancel) answered: " +
            CalibCs.CommonCTLCS.Api.CTLMessageBox(IntPtr.Zero, "Try again?", "Example", CalibCs.CommonCTLCS.Def.CTL_M_RETRYCANCEL));

        Environment.SetEnvironmentVariable("DEVICE_FILE_PICK", @"\Program Files\DTX5VDemoVB\a.jpg");
        Console.WriteLine("CommonCTLVB file dialog, file picked: " + CommonCTLVB.Api.CTLFileDialogControl(
            IntPtr.Zero, IntPtr.Zero, @"\Program Files", CommonCTLVB.Def.CTL_FD_FILEOPEN, ref buffer, "*.jpg") + " " + buffer.Split('\0')[0]);
        buffer = new string(' ', 260);
        Console.WriteLine("CommonCTLCS file dialog, file picked: " + CalibCs.CommonCTLCS.Api.CTLFileDialogControl(
            IntPtr.Zero, IntPtr.Zero, @"\Program Files", CalibCs.CommonCTLCS.Def.CTL_FD_FILEOPEN, ref buffer, IntPtr.Zero) + " " + buffer.Split('\0')[0]);
        Environment.SetEnvironmentVariable("DEVICE_FILE_PICK", null);
        Console.WriteLine("CommonCTLVB file dialog, cancelled: " + CommonCTLVB.Api.CTLFileDialogControl(
            IntPtr.Zero, IntPtr.Zero, @"\Program Files", CommonCTLVB.Def.CTL_FD_FILEOPEN, ref buffer, IntPtr.Zero));
        Console.WriteLine("CommonCTLCS file dialog, cancelled: " + CalibCs.CommonCTLCS.Api.CTLFileDialogControl(
            IntPtr.Zero, IntPtr.Zero, @"\Program Files", CalibCs.CommonCTLCS.Def.CTL_FD_FILEOPEN, ref buffer, "*.jpg"));

        CommonCTLVB.Api.CTLDispWaitCursor();
        CommonCTLVB.Api.CTLUndispWaitCursor();
        CalibCs.CommonCTLCS.Api.CTLDispWaitCursor();
        CalibCs.CommonCTLCS.Api.CTLUndispWaitCursor();
        Console.WriteLine("Wait cursor shown and hidden by both libraries (see stderr).");
    }
}
