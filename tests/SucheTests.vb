'Laufwerke C: und D: als Ordner in einem frischen Arbeitsordner; das
'Arbeitsverzeichnis gilt für den ganzen Prozess, daher eine Klasse
Public Class SucheTests
    Implements IDisposable

    Const AGO = "Anzahl gefundener Ordner "
    Const KTV = "Keine Treffer vorhanden!"
    ''' <summary>
    ''' Test files are created under names such as "C:/Daten/..." in this random temp folder, so
    ''' "C:" and "D:" are plain subfolders there.
    ''' </summary>
    ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ReadOnly Alt As String = Environment.CurrentDirectory
    ''' <summary>
    ''' Ablage receives the path chosen with Enter. It is deleted on setup and teardown, so a test
    ''' can check that it is absent.
    ''' </summary>
    ReadOnly Ablage As String = IO.Path.Combine(Application.StartupPath, "Dateiordner")

    Public Sub New()
        For Each Datei In {"C:/Bericht1.doc.bak", "C:/Daten/Bericht1.doc", "C:/Daten/Monatsbericht.doc",
                           "C:/Daten/Alt/Bericht2.doc", "D:/Bericht3.txt"}
            Anlegen(Datei)
        Next
        ' This runs after the files are created, so relative names like "C:/Daten" resolve inside
        ' Ordner for the rest of the test.
        Environment.CurrentDirectory = Ordner
        'die Klänge liegen neben dem Programm, hier ist das der Ordner des Testhosts
        For Each Klang In {"warten.wav", "ruheAlsFantomdatei.wav"}
            ' Overwrite is True, so a copy left by an earlier test is simply replaced.
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Klang), IO.Path.Combine(Application.StartupPath, Klang), True)
        Next
        IO.File.Delete(Ablage)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Alt
        IO.Directory.Delete(Ordner, True)
        IO.File.Delete(Ablage)
    End Sub

    Private Sub Anlegen(ByVal Datei As String)
        Dim Pfad = IO.Path.Combine(Ordner, Datei)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Pfad))
        IO.File.WriteAllText(Pfad, "")
    End Sub

    'startet die Suche wie ein Klick auf Starten und wartet, bis die Ergebnisliste erscheint
    Private Function Suchen(ByVal Name As String, Optional ByVal Abbrechen As Boolean = False, Optional ByVal Vorher As String = "") As Form1
        ' Work the form posts back to its context runs on this thread when DoEvents below pumps
        ' messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim frm As New Form1
        frm.Show()
        'ein früherer Versuch im selben Fenster, etwa mit Eingabefehler
        If Vorher <> "" Then
            frm.txt.Text = Vorher
            frm.Button.PerformClick()
        End If
        frm.txt.Text = Name
        frm.Button.PerformClick()
        ' Stoppen is clicked right after starting, before any result list can appear.
        If Abbrechen Then frm.Stoppen.PerformClick()
        Dim Uhr = Stopwatch.StartNew()
        ' DoEvents keeps the form processing messages until it shows Lst. After 60 seconds the
        ' assertion fails the test instead of hanging.
        Do Until frm.Lst.Visible
            Assert.True(Uhr.Elapsed.TotalSeconds < 60, "Suche endet nicht")
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return frm
    End Function

    <Fact>
    Public Sub Genauer_Name_in_anderer_Schreibweise_nach_Eingabefehler_und_Esc()
        ' The upper-case name matches Bericht1.doc case-insensitively, but not Bericht1.doc.bak.
        ' Results are shown with backslashes.
        Dim frm = Suchen("BERICHT1.DOC", Vorher:="*")
        Assert.Equal({"C:\Daten\Bericht1.doc"}, frm.Lst.Items.Cast(Of String)())
        Assert.Equal(AGO & "1", frm.LblGefunden.Text)
        Taste(frm.Lst, ChrW(Keys.Escape))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Joker_findet_Anfang_auf_allen_Laufwerken_und_Enter_legt_ab()
        Dim frm = Suchen("bericht*")
        ' Monatsbericht.doc is missing because "bericht*" must match at the start of the name. The
        ' expected order is C: top level, then Daten, then Daten\Alt, then D:.
        Assert.Equal({"C:\Bericht1.doc.bak", "C:\Daten\Bericht1.doc", "C:\Daten\Alt\Bericht2.doc", "D:\Bericht3.txt"},
                     frm.Lst.Items.Cast(Of String)())
        Assert.Equal(AGO & "4", frm.LblGefunden.Text)
        ' Index 2 is Bericht2.doc. Enter must close the form, put the path on the clipboard and
        ' write it to Ablage.
        frm.Lst.SelectedIndex = 2
        Taste(frm.Lst, ChrW(Keys.Enter))
        Assert.True(frm.IsDisposed)
        Assert.Equal("C:\Daten\Alt\Bericht2.doc", Clipboard.GetText())
        Assert.Equal("C:\Daten\Alt\Bericht2.doc", IO.File.ReadAllText(Ablage))
    End Sub

    <Fact>
    Public Sub Fehler_in_einem_Ordner_uebergeht_nur_diesen()
        'GetAttr scheitert hier an einem Namen mit ?; die Ordner kommen in beliebiger Reihenfolge
        For i = 1 To 3
            ' Three folders hold a file whose name breaks GetAttr, and three hold the target. A
            ' count of 3 shows that each error skips only its own folder.
            Anlegen("C:/Fehler" & i & "/Was?.txt")
            Anlegen("C:/Ordner" & i & "/Ziel.txt")
        Next
        Dim frm = Suchen("Ziel.txt")
        Assert.Equal(AGO & "3", frm.LblGefunden.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Kein_Treffer_und_Enter_legt_nichts_ab()
        Dim frm = Suchen("Gibtsnicht.txt")
        ' With no hits, the list holds only the no-hits entry. Pressing Enter on it closes the
        ' form without creating Ablage.
        Assert.Equal({KTV}, frm.Lst.Items.Cast(Of String)())
        Assert.Equal(AGO & "0", frm.LblGefunden.Text)
        frm.Lst.SelectedIndex = 0
        Taste(frm.Lst, ChrW(Keys.Enter))
        Assert.True(frm.IsDisposed)
        Assert.False(IO.File.Exists(Ablage))
    End Sub

    <Fact>
    Public Sub Stoppen_beendet_die_Suche()
        ' Three thousand empty folders keep the search busy while Stoppen takes effect. Ziel.txt
        ' exists only under Z:, and the expected result is the no-hits entry.
        For i = 1 To 3000
            IO.Directory.CreateDirectory(IO.Path.Combine(Ordner, "C:/Gross/" & i))
        Next
        Anlegen("Z:/Ziel.txt")
        Dim frm = Suchen("Ziel.txt", Abbrechen:=True)
        Assert.Equal({KTV}, frm.Lst.Items.Cast(Of String)())
        frm.Close()
    End Sub
End Class
