<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Tasten
    'löst das KeyPress-Ereignis eines Steuerelements aus, wie ein Tastendruck
    Public Sub Taste(ByVal Ziel As Control, ByVal Zeichen As Char)
        ' Invokes the protected Control.OnKeyPress through reflection, so KeyPress handlers run at
        ' once on the calling thread as if the character had been typed, with no real key message
        ' and no focus needed.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(Ziel, {New KeyPressEventArgs(Zeichen)})
    End Sub
End Module

Public Class StartTests
    Const DNG = "Datei nicht gefunden! ESC=zurück"

    <Fact>
    Public Sub Programm_startet_mit_Fenster()
        ' The executable path is wrapped in quotes, so a base directory containing spaces still
        ' reaches mono as one argument.
        Dim Prozess = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dateisuche.exe") & """")
        Try
            'ohne Startformular stirbt das Programm sofort
            Assert.False(Prozess.WaitForExit(5000))
        Finally
            ' The test passes only while the window process is still running after five seconds,
            ' so Kill in Finally ends it in both outcomes.
            Prozess.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Eingabefehler_starten_keine_Suche()
        Using frm As New Form1
            frm.Show()
            ' Each pair holds an input and the second line of the error text expected in the
            ' field. A visible Button and a hidden Stoppen show that no search started.
            For Each Fall In {Tuple.Create("", "Dateiname nicht angegeben!"), Tuple.Create("*", "Dateiname nicht angegeben!"),
                              Tuple.Create("Be*richt", "Ungültige Zeichen.")}
                frm.txt.Text = Fall.Item1
                frm.Button.PerformClick()
                Assert.StartsWith(DNG & vbNewLine & Fall.Item2, frm.txt.Text)
                Assert.True(frm.Button.Visible)
                Assert.False(frm.Stoppen.Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Esc_im_Suchfeld_schliesst()
        Dim frm As New Form1
        frm.Show()
        ' Escape is sent as its character code 27.
        Taste(frm.txt, ChrW(Keys.Escape))
        Assert.True(frm.IsDisposed)
    End Sub
End Class
