' Dialog opened by Form1: it gets Form1's skin object before it is shown, registers its handle on
' load with id 2008, and closes when an SM_LBUTTONUP message carries LParam 601. Other messages
' reach the base handler.
Partial Public Class Information

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The constructor leaves this Nothing, so the caller assigns it before showing.
    ''' </summary>
    Public SkinPPObj As SKINPPDOTNETLib.SkinPPDotNetClass

    Private Sub Information_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SkinPPObj.SetFreeWindowResID(Me.Handle.ToInt32, 2008)

    End Sub

    Public Const SM_LBUTTONUP As Int32 = &H724
    Protected Overrides Sub DefWndProc(ByRef m As Message)

        Select Case m.Msg
            ' **************************************************************
            ' 自由窗口中的按钮 （ FreeWindow.rc ）
            ' **************************************************************
            Case SM_LBUTTONUP
                Select Case m.LParam.ToInt32
                    Case 601
                        Me.Close()
                End Select
            Case Else
                MyBase.DefWndProc(m)

        End Select

    End Sub

End Class
