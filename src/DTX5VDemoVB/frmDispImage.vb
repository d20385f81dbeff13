' Displays one image file, whose path a caller stores in m_sImgFPath before showing the form. It
' returns to the shared g_frmViewImage form when Back is clicked, or when Enter or Delete is
' pressed on it. The Back button inverts its colors while focused.
Option Strict On
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmDispImage

    ''' <summary>
    ''' This is read only in the Load handler, so it must be assigned before the form is shown.
    ''' </summary>
    Public m_sImgFPath As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加して下さい。

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        g_frmViewImage.Show()
        Me.Close()
        g_frmViewImage.btnBack.Focus()
    End Sub

    Private Sub frmDispImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim img As Bitmap

        ' Frees the bitmap the picture box currently holds before the new one replaces it.
        Me.pbImage.Image.Dispose()
        ' Backslashes are converted to the platform directory separator, so a path written with
        ' "\" still opens where that separator differs.
        img = New Bitmap(Me.m_sImgFPath.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        Me.pbImage.Image = img
        Me.btnBack.Focus()
    End Sub

    Public Function SetImgTitle() As Boolean

    End Function

    Private Sub btnBack_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        ' Enter and Delete both act like a click.
        If ((e.KeyCode = Keys.Enter) Or (e.KeyCode) = Keys.Delete) Then
            g_frmViewImage.Show()
            Me.Close()
            g_frmViewImage.btnBack.Focus()
        End If
    End Sub


    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        Me.btnBack.BackColor = Color.Black
        Me.btnBack.ForeColor = Color.LightGray
    End Sub

    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        Me.btnBack.BackColor = Color.LightGray
        Me.btnBack.ForeColor = Color.Black
    End Sub

End Class
