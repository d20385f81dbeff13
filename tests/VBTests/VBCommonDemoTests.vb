Imports System.Reflection
Imports System.Windows.Forms

''' <summary>VBCommonDemo's form: the YesNoCancel box through CommonCTLVB, and the ways out.</summary>
Public Class VBCommonDemoTests
    Implements IDisposable

    ''' <summary>
    ''' Clears the scripted message-box answers after each test, so a later test never inherits
    ''' them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", Nothing)
    End Sub

    Private Shared Sub CallHandler(ByVal form As Form, ByVal name As String, ByVal e As EventArgs)
        ' Runs a private instance event handler by name, passing the form itself as sender, the
        ' same way its event would call it.
        form.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form, e})
    End Sub

    <Fact>
    Public Sub YesNoCancel_ShowsTheBoxAndTakesTheAnswer()
        Using form As New VBCommonDemo.Form1()
            form.Show()
            Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", "101")
            ' The handler's whole error-output text is compared exactly, trailing vbLf included,
            ' and must echo the scripted answer 101.
            Dim said As String = BTLibVBTests.Stderr(Sub() CallHandler(form, "btn_YNCancel_Click", EventArgs.Empty))
            Assert.Equal("[CommonCTL] MessageBox ""DT-X5 Demo"": ""YesNoCancel BOX"" (type 3) -> 101" & vbLf, said)
            ' Answering the box leaves the form open.
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ExitAndDelete_CloseTheWindow()
        Dim delete As New KeyEventArgs(Keys.Delete)
        ' The Delete arguments are cast to EventArgs so all three tuples share one type.
        For Each way In {Tuple.Create("btn_Exit_Click", EventArgs.Empty), Tuple.Create("btn_YNCancel_KeyDown", CType(delete, EventArgs)),
                         Tuple.Create("Form1_KeyDown", CType(delete, EventArgs))}
            ' Each way closes its own fresh form.
            Dim form As New VBCommonDemo.Form1()
            form.Show()
            CallHandler(form, way.Item1, way.Item2)
            ' The handler name is the failure message, telling which way failed.
            Assert.True(form.IsDisposed, way.Item1)
            Assert.Equal(DialogResult.OK, form.DialogResult)
        Next
    End Sub
End Class
