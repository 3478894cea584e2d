' Stand-in for the Windows-only COM skin library SKINPPDOTNETLib: it draws no skin,
' but reads the plain skin file (MediaPlayer.ssk) and puts a free window's buttons on a form.
Namespace Global.SKINPPDOTNETLib

    Public Class SkinPPDotNetClass

        ' Lines of the loaded skin: free window id, button id, button name.
        Private skin As String()

        ' The Boolean is not used by the stand-in.
        Public Sub LoadSkin(ByVal file As String, ByVal reserved As Boolean)
            skin = System.IO.File.ReadAllLines(file)
        End Sub

        ' Puts each button of free window resID on the form whose handle is hWnd;
        ' a click hands the form SM_LBUTTONUP (&H724) with the button's id in LParam.
        Public Sub SetFreeWindowResID(ByVal hWnd As Integer, ByVal resID As Integer)
            Dim form As Control = Control.FromHandle(New IntPtr(hWnd))
            Dim left As Integer = 0
            For Each line As String In skin
                Dim fields As String() = line.Split(New Char() {" "c}, 3)
                If line.StartsWith(";") OrElse fields(0) <> resID.ToString() Then Continue For
                Dim id As Integer = Integer.Parse(fields(1))
                Dim button As New Button With {.Text = If(fields.Length > 2, fields(2), fields(1)), .Left = left}
                left += button.Width
                AddHandler button.Click, Sub() Click(form, id)
                form.Controls.Add(button)
            Next
        End Sub

        ' The message goes through the form's own WndProc, which is protected, so on to its DefWndProc.
        Private Shared Sub Click(ByVal form As Control, ByVal id As Integer)
            Dim m As Message = Message.Create(form.Handle, &H724, IntPtr.Zero, New IntPtr(id))
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, New Object() {m})
        End Sub

    End Class

End Namespace
