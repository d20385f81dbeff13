using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Xunit;
using VB = CommonCTLVB;
using CS = CalibCs.CommonCTLCS;

/// <summary>CommonCTLVB and CommonCTLCS on the stand-in CommonCTL, and CSCommonDemo's form.</summary>
public class CommonCTLTests : IDisposable
{
    public CommonCTLTests()
    {
        // CommonCTLCS shows a modal box when a call fails: make a missing export fail here instead.
        Marshal.PrelinkAll(typeof(CS.Api).GetNestedType("dllApi", BindingFlags.NonPublic));
    }

    public void Dispose()
    {
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", null);
        Environment.SetEnvironmentVariable("DEVICE_FILE_PICK", null);
    }

    static void Call(object form, string handler, EventArgs e)
    {
        form.GetType().GetMethod(handler, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { form, e });
    }

    [Fact]
    public void MessageBox_BothLibrariesReturnTheButtonPressed()
    {
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", "103,101,105,104");
        Assert.Equal(VB.Def.CTL_I_NO, VB.Api.CTLMessageBox(IntPtr.Zero, "Save?", "T", VB.Def.CTL_M_YESNO));
        Assert.Equal(VB.Def.CTL_I_CANCEL, VB.Api.CTLMessageBox(0, "Save?", "T", VB.Def.CTL_M_YESNOCANCEL));
        Assert.Equal(CS.Def.CTL_I_RETRY, CS.Api.CTLMessageBox(IntPtr.Zero, "Again?", "T", CS.Def.CTL_M_RETRYCANCEL));
        Assert.Equal(CS.Def.CTL_I_CONTINUE, CS.Api.CTLMessageBox(0, "Go on?", "T", CS.Def.CTL_M_CANCELTRYCONTINUE));
    }

    delegate bool FileDialog(ref string path);

    [Fact]
    public void FileDialog_EveryOverloadGivesThePickedPathBack_FalseWhenCancelled()
    {
        string pick = @"\Program Files\DTX5VDemoVB\a.jpg";
        foreach (FileDialog dialog in new FileDialog[] {
            (ref string b) => VB.Api.CTLFileDialogControl(IntPtr.Zero, IntPtr.Zero, @"\Program Files", VB.Def.CTL_FD_FILEOPEN, ref b, "*.jpg"),
            (ref string b) => VB.Api.CTLFileDialogControl(IntPtr.Zero, IntPtr.Zero, @"\Program Files", VB.Def.CTL_FD_FILEOPEN, ref b, IntPtr.Zero),
            (ref string b) => CS.Api.CTLFileDialogControl(IntPtr.Zero, IntPtr.Zero, @"\Program Files", CS.Def.CTL_FD_FILEOPEN, ref b, "*.jpg"),
            (ref string b) => CS.Api.CTLFileDialogControl(IntPtr.Zero, IntPtr.Zero, @"\Program Files", CS.Def.CTL_FD_FILEOPEN, ref b, IntPtr.Zero) })
        {
            string buffer = new string(' ', 260);
            Environment.SetEnvironmentVariable("DEVICE_FILE_PICK", pick);
            Assert.True(dialog(ref buffer));
            Assert.Equal(pick, buffer.Split('\0')[0]);
            Environment.SetEnvironmentVariable("DEVICE_FILE_PICK", null);
            Assert.False(dialog(ref buffer));
        }
    }

    [Fact]
    public void WaitCursor_BothLibrariesShowAndHideIt()
    {
        string err = NativeStderr.Of(() =>
        {
            VB.Api.CTLDispWaitCursor();
            VB.Api.CTLUndispWaitCursor();
            CS.Api.CTLDispWaitCursor();
            CS.Api.CTLUndispWaitCursor();
        });
        string shown = "[CommonCTL] wait cursor shown\n", hidden = "[CommonCTL] wait cursor hidden\n";
        Assert.Equal(shown + hidden + shown + hidden, err);
    }

    [Fact]
    public void CSCommonDemo_YesNoCancel_ShowsTheBoxAndTakesTheAnswer()
    {
        using (var form = new CSCommonDemo.Form1())
        {
            form.Show();
            Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", "101");
            string err = NativeStderr.Of(() => Call(form, "btn_YNCancel_Click", EventArgs.Empty));
            Assert.Equal("[CommonCTL] MessageBox \"DT-X5 Demo\": \"YesNoCancel BOX\" (type 3) -> 101\n", err);
            Assert.True(form.Visible);
        }
    }

    [Fact]
    public void CSCommonDemo_ExitAndDelete_CloseTheWindow()
    {
        var delete = new KeyEventArgs(Keys.Delete);
        foreach (var (handler, e) in new (string, EventArgs)[] {
            ("btn_Exit_Click", EventArgs.Empty), ("btn_Exit_KeyDown", delete),
            ("btn_YNCancel_KeyDown", delete), ("Form1_KeyDown", delete) })
        {
            var form = new CSCommonDemo.Form1();
            form.Show();
            Call(form, handler, e);
            Assert.True(form.IsDisposed, handler);
            Assert.Equal(DialogResult.OK, form.DialogResult);
        }
    }
}
