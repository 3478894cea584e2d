' Each test starts the program at its entry point, Module1.Main, and clicks the buttons
' that the skin stand-in puts on its forms, as a user would.
Public Class JobTests

    ' Runs the program, doing each step in turn when it is idle; a step that returns False
    ' is tried again. Fails unless every step was done and the program ended by itself.
    Private Shared Sub Run(ParamArray steps As Func(Of Boolean)())
        Dim done As Integer = 0
        Dim timedOut As Boolean = False
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim wake As New Timer With {.Interval = 100, .Enabled = True}
        Dim idle As EventHandler =
            Sub()
                If clock.Elapsed.TotalSeconds > 20 Then
                    timedOut = True
                    For Each form As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                        form.Close()
                    Next
                ElseIf done < steps.Length Then
                    Dim current As Integer = done
                    done += 1
                    Try
                        If Not steps(current)() Then done = current
                    Catch
                        done = current
                    End Try
                End If
            End Sub
        AddHandler Application.Idle, idle
        Try
            GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, Nothing)
        Finally
            RemoveHandler Application.Idle, idle
            wake.Dispose()
        End Try
        Assert.False(timedOut)
        Assert.Equal(steps.Length, done)
    End Sub

    Private Shared Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    Private Shared Function Click(Of T As Form)(ByVal text As String) As Boolean
        Open(Of T)().Controls.OfType(Of Button)().Single(Function(b) b.Text = text).PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub StartShowsSkinnedForm1AndEndsWhenItCloses()
        Run(Function() Open(Of Form1)().Visible AndAlso Open(Of Form1)().Controls.OfType(Of Button)().Count() = 4,
            Function()
                Open(Of Form1)().Close()
                Return True
            End Function)
    End Sub

    <Fact>
    Public Sub InformationOpensWithForm1sSkinAndClosesOn601()
        Dim shown As Information = Nothing
        Run(Function() Click(Of Form1)("Information"),
            Function()
                shown = Open(Of Information)()
                ' Mono's Close does nothing while another modal form, here Form1, is the active one.
                Return Form.ActiveForm Is shown AndAlso shown.SkinPPObj Is Open(Of Form1)().SkinPPObj AndAlso Click(Of Information)("Close")
            End Function,
            Function() shown.IsDisposed AndAlso Click(Of Form1)("Close"))
    End Sub

    ' Mono's Form.WindowState misses a modal form's iconic state: xprop reads the window manager's.
    Private Shared Function Iconic() As Boolean
        Dim xprop As New ProcessStartInfo("xprop", "-name Form1 WM_STATE") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Return Process.Start(xprop).StandardOutput.ReadToEnd().Contains("Iconic")
    End Function

    <Fact>
    Public Sub MinimizeIconifiesForm1()
        Run(Function() Click(Of Form1)("Minimize"),
            Function() Iconic() AndAlso Click(Of Form1)("Close"))
    End Sub

    <Fact>
    Public Sub Button503LeavesForm1Open()
        Run(Function() Click(Of Form1)("503"),
            Function() Open(Of Form1)().Visible AndAlso Click(Of Form1)("Close"))
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        Run(Function() Click(Of Form1)("Close"))
    End Sub

End Class
