''' <summary>
''' Job 9, masks and white balance in the counting window: the messages with no buttons that these
''' paths show from inside the modal counting window (BLINKING MASK DISPLAY ON on Space, AUTOMATIC
''' WHITE BALANCE ON, WHITE BALANCE OFF) close by themselves; the list of masks deletes the mask
''' of the row clicked.
''' </summary>
Public Class MasksTests

    ''' <summary>
    ''' The modal window has the X input focus, as a window manager gives it to the window the user
    ''' works in; a watchdog closes a message left open after 5 s so that it fails, not hangs.
    ''' </summary>
    <Fact>
    Public Sub SelfClosingMessageFromTheActiveModalWindowCloses()
        Dim LeftOpen As Boolean = False
        Dim Active As Form = Nothing
        Dim Watchdog As New System.Windows.Forms.Timer With {.Interval = 5000}
        AddHandler Watchdog.Tick, Sub()
                                      Watchdog.Stop()
                                      LeftOpen = True
                                      Automorf1.FormMessageGlobal.DialogResult = DialogResult.Cancel
                                  End Sub
        Dim Host As New Form With {.Text = "counting window"}
        AddHandler Host.Shown, Sub()
                                   Dim X11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
                                   Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
                                   X11.GetMethod("XSetInputFocus", Flags).Invoke(Nothing, {X11.GetField("DisplayHandle", Flags).GetValue(Nothing), Host.Handle, [Enum].ToObject(X11.Assembly.GetType("System.Windows.Forms.RevertTo"), 0), IntPtr.Zero})
                                   Active = Form.ActiveForm
                                   Automorf1.MsgFormMessage = "BLINKING MASK DISPLAY ON"
                                   Automorf1.ButtonsFormMessage = 159
                                   Watchdog.Start()
                                   Automorf1.ApriFormMessage(1)
                                   Watchdog.Stop()
                                   Host.Close()
                               End Sub
        Host.ShowDialog()
        Assert.Same(Host, Active)
        Assert.False(LeftOpen, "the message stayed open")
    End Sub

    ''' <summary>
    ''' The counting window's list of masks with an adding mask and a removing mask of one colour,
    ''' both shown as 100 50 50: a click on the first row, Delete and YES delete mask 1.
    ''' </summary>
    <Fact>
    Public Sub MaskListDeletesTheClickedRow()
        ReDim Automorf1.RedColoreSelezionato(2), Automorf1.GreenColoreSelezionato(2), Automorf1.BlueColoreSelezionato(2)
        Automorf1.ContaSelezioniColori = 2
        Automorf1.RedColoreSelezionato(1) = 100 : Automorf1.GreenColoreSelezionato(1) = 50 : Automorf1.BlueColoreSelezionato(1) = 50
        Automorf1.RedColoreSelezionato(2) = -100 : Automorf1.GreenColoreSelezionato(2) = 50 : Automorf1.BlueColoreSelezionato(2) = 50
        Dim Elimina As Action(Of Form) = Sub(f) WhenFree(f, Sub()
                                                                Dim Lista = DirectCast(f, FormDisplayColorMask).ListView1
                                                                Lista.Items(0).Selected = True
                                                                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Lista, {EventArgs.Empty})
                                                                DirectCast(f, FormDisplayColorMask).Button2.PerformClick()
                                                            End Sub)
        Using Answers As New DialogAnswerer(Elimina, Click("YES")), Maschere As New FormDisplayColorMask()
            Maschere.ShowDialog()
        End Using
        Assert.Equal(1, Automorf1.OutputFormDisplayColorMask)
    End Sub

End Class
