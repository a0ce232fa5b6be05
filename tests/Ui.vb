<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 under X as a user would: shows it as the program does, lets its timer run and
' answers the modal windows it opens.
Module Ui
    Function Start(Optional ByVal port As String = "", Optional ByVal baud As String = "") As P2_LA.Form1
        Global.P2_LA.My.Settings.last_port = port
        Global.P2_LA.My.Settings.last_baud = baud
        Dim f As New P2_LA.Form1()
        f.Show()
        Pump(100)
        Return f
    End Function

    ' Runs the window for ms milliseconds, or until the condition holds.
    Sub Pump(ByVal ms As Integer, Optional ByVal until As Func(Of Boolean) = Nothing)
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until sw.ElapsedMilliseconds > ms OrElse (until IsNot Nothing AndAlso until())
    End Sub

    ' Answers the next modal window (a file dialog or a message box) from inside its own loop.
    Sub Answer(ByVal reply As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim last = Application.OpenForms(Application.OpenForms.Count - 1)
                               If last.Modal Then
                                   t.Stop()
                                   reply(last)
                               End If
                           End Sub
        t.Start()
    End Sub

    ' The text of a message box (Mono's keeps it in msgbox_text); closes it.
    Function Dismiss(ByVal box As Form) As String
        Dismiss = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)
        box.Close()
    End Function
End Module
