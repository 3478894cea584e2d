' Main window: the constructor loads a skin into SkinPPObj before InitializeComponent, and the
' Load handler registers the window handle with it. DefWndProc sends SM_LBUTTONUP messages by
' their LParam value to open Information with the same skin object, call ShowWindow, or close the
' form. All other messages go to the base handler.
Partial Public Class Form1

    Public SkinPPObj As New SKINPPDOTNETLib.SkinPPDotNetClass()

    Public Sub New()
        MyBase.New()

        '[换肤]:-----------------------------------------------------
        SkinPPObj.LoadSkin("MediaPlayer.ssk", False)
        '[换肤]:-----------------------------------------------------

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '[换肤]:-----------------------------------------------------
        SkinPPObj.SetFreeWindowResID(Me.Handle.ToInt32, 2002)
        '[换肤]:-----------------------------------------------------

    End Sub

    Public Const SM_LBUTTONUP As Int32 = &H724
    Protected Overrides Sub DefWndProc(ByRef m As Message)

        Select Case m.Msg

            ' **************************************************************
            ' 自由窗口中的按钮 （ FreeWindow.rc ）
            ' **************************************************************
            Case SM_LBUTTONUP
                Select Case m.LParam.ToInt32
                    Case 501
                        '首先对话框带入主窗口的指针
                        Dim fForm As New Information
                        ' Information_Load calls SetFreeWindowResID on this field, so it must be
                        ' set before ShowDialog.
                        fForm.SkinPPObj = Me.SkinPPObj
                        fForm.ShowDialog()
                        ' ShowDialog does not dispose a modal form when it closes, so it is
                        ' released here.
                        fForm.Dispose()
                    Case 502
                        ShowWindow(Me.Handle, 2)
                    Case 503
                    Case 504
                        Me.Close()
                End Select

            Case Else
                MyBase.DefWndProc(m)

        End Select

    End Sub

End Class
