Imports System.ComponentModel

Public Class Form1
    Const CWarten As String = "\warten.wav"
    Const CRuhe As String = "\ruheAlsFantomdatei.wav"
    Const AGO = "Anzahl gefundener Ordner "
    Const DNG = "Datei nicht gefunden! ESC=zurück"
    Dim IDng As Integer = Len(DNG)
    'Kontrollvariable
    Dim i As Integer = 66
    'Sonderzeichen für ungültige Dateinamenseingabe
    Const UZ = "\*:?/"
    'Kontrollvariable
    Dim x As Integer = 0
    Dim Zeile As String = ""
    Private blSuccess As Boolean
    'Puffervariable
    Private Clip, Datei As String
    Private Joker As Boolean
    Private GefundeneOrdnerAnzahl As Integer
    Private result As Boolean

    Private Sub BackgroundWorker1_DoWork1(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim arg As Integer
        arg = Fix(e.Argument)
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        e.Cancel = TimeConsumingOperation(worker, arg)
        If worker.WorkerSupportsCancellation = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Stoppen.Visible = False
        snd(CRuhe)
        txt.Visible = False
        LblGefunden.Text = AGO & GefundeneOrdnerAnzahl
        LblGefunden.Visible = True
        If GefundeneOrdnerAnzahl = 0 Then Lst.Items.Add("Keine Treffer vorhanden!")
        Lst.Visible = True
        Lst.Focus()
    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txt.Multiline = False
        txt.Text = "Such die Datei: "
        ' Selecting the prompt lets the first keystroke replace it.
        txt.SelectAll()
    End Sub

    'fügt dem Laufwerksbuchstaben einen Backslash hinzu, wenn dieser noch nicht aufgeführt
    Private Function ComplettePath(ByRef sPath As String) As String
        ' sPath is ByRef, so the caller's variable changes too: "C:" becomes "C:\", and "C:\"
        ' stays as it is.
        If sPath.EndsWith("\") = False Then
            sPath = sPath + "\"
            Return (sPath)
        Else
            Return (sPath)
        End If
    End Function

    Private Sub GetFilePath(ByRef frm As Form, ByRef Folder As String, ByRef Filename As String)

        Dim Eintrag As String
        'Counter zum Speichern der rekursiven Verzeichnishierarchie
        Dim FolderCounter As Long
        'Counter für die Forschleife in der rekursiven Verzeichnishierarchie
        Dim i As Long
        'Array zum Speichern der rekursiven Verzeichnishierarchie
        Dim FolderArray(1024) As String

        Try
            With frm
                'wenn die Suche abgebrochen wurde,
                'wird die rekursive Suche beendet, um das
                'Ende des Programmes nicht zu gefährden
                '------------------------------------------------
                If blSuccess = False Then
                    Exit Sub
                End If
                'Variable für die aktuelle Verzeichnisebene(Rekursionsebene)
                'auf null setzen
                FolderCounter = 0

                'Evtl. Backslash anhängen
                Folder = ComplettePath(Folder)
                'Dateifilter setzen
                '-----------------------
                'hier wird kein Filtername angegeben sondern der erste Eintrag ausgegeben
                Eintrag = Dir(Folder & "*.*", _
                    vbReadOnly + vbHidden + vbVolume + vbDirectory)
                ' Dir() with no argument continues the one listing Dir keeps open, so a nested
                ' call would replace it. Subfolders are therefore only collected here and searched
                ' after this loop ends.
                Do Until Eintrag = ""
                    ' Skipping . and .. keeps the search from entering the same or the parent
                    ' folder again.
                    If Eintrag <> "." And Eintrag <> ".." Then
                        ' Dateiattribute in den Variablen für die dritte
                        ' und vierte systemeigene Datei überprüfen
                        ' (erste und zweite sind immer . und ..)
                        If (GetAttr(Folder & Eintrag) _
                        And vbDirectory) = vbDirectory Then
                            'Rekursion eine Ebene tiefer und Eintrag in Array vornehmen
                            FolderCounter = FolderCounter + 1
                            ' The array starts with 1025 slots, and slot 0 stays unused. When it
                            ' is full it doubles, so subfolder 1025 grows it to indexes 0 to 2050.
                            If FolderCounter > UBound(FolderArray) Then ReDim Preserve FolderArray(FolderCounter * 2)
                            FolderArray(FolderCounter) = Folder & Eintrag
                        Else
                            'Rekursion beendet, also Dateinamensuche starten
                            'entweder entspricht der eingegebene Dateiname genau dem gefundenen
                            'oder nur dem Anfang des Dateinamens entsprechend
                            If LCase$(Eintrag) = LCase$(Filename) And Joker = False _
                                Or LCase$(Eintrag).StartsWith(LCase$(Filename)) And Joker = True Then
                                'Anzahl der gefundenen Ordner
                                GefundeneOrdnerAnzahl = GefundeneOrdnerAnzahl + 1
                                ' And binds tighter than Or, so this is reached on an exact name
                                ' without Joker, or on a prefix with Joker. Case is ignored on
                                ' both sides, so "bericht" matches "Bericht1.doc".
                                Zeile = Zeile + Folder & Eintrag + vbNewLine
                                'Treffer und Testausgabe über den UI-Thread anzeigen
                                Dim Treffer As String = Folder & Eintrag
                                Me.Invoke(Sub()
                                              Lst.Items.Add(Treffer)
                                              txt.Text = Treffer
                                              txt.Refresh()
                                          End Sub)
                            End If
                        End If 'GetAttr = vbDirectory
                    End If 'Eintrag <> . <> ..
                    Eintrag = Dir()
                Loop

                'Rekursion eine Ebene tiefer, bis alle Unterordner i.O. sind
                For i = 1 To FolderCounter
                    GetFilePath(Me, FolderArray(i), Filename)
                Next i
            End With
        Catch ex As Exception
            'ein Fehler, etwa ein gesperrter Ordner, übergeht nur diesen Ordner
        End Try
    End Sub

    Private Sub snd(ByVal SDatei As String)
        ' A missing or unplayable sound file is ignored, so the search runs on silently.
        Try
            My.Computer.Audio.Play( _
            Application.StartupPath & SDatei, _
            AudioPlayMode.Background)
        Catch
        End Try
    End Sub

    Private Sub txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt.KeyUp
        If txt.Text = " " Then txt.Text = ""
    End Sub

    Private Function TimeConsumingOperation(ByVal bw As BackgroundWorker, ByVal sleepPeriod As Integer) As Integer
        ' After one full pass has set result, later runs return 0 at once without searching.
        If result = True Then Return 0
        Do
            ' i is a field that starts at 66 and is raised before use, so the first drive searched
            ' is C (67).
            i = i + 1

            'Codes für Laufwerke abarbeiten, Anzeige über den UI-Thread
            Me.Invoke(Sub() txt.Text = "Laufwerk " & Chr(i) & " wird durchsucht ...")
            ' Stoppen sets WorkerSupportsCancellation, and that flag is the stop signal. It is
            ' checked once per drive, while blSuccess stops the current drive.
            If bw.WorkerSupportsCancellation = False Then
                'vor jedem Laufwerk setzen, nur Stoppen nimmt es zurück
                blSuccess = True
                GetFilePath(Me, Chr(i) & ":\", Datei)
                If i = 91 Then
                    result = True
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        Return result
    End Function

    Private Sub Stoppen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stoppen.Click
        blSuccess = False
        BackgroundWorker1.WorkerSupportsCancellation = True
    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button.Click
        Dim i As Integer
        Dim Kopie As String
        Datei = txt.Text
        'Joker eines früheren Versuchs zurücksetzen
        Joker = False

        If Datei.EndsWith("*") Then
            ' Replace removes every asterisk, so "bericht*" becomes "bericht".
            Datei = Replace(Datei, "*", "")
            Joker = True
        End If

        ' This also catches a lone "*", which is empty after stripping.
        If Datei = "" Then
            txt.Text = DNG & vbNewLine _
                & "Dateiname nicht angegeben!"
            txt.SelectAll()
            Exit Sub
        End If

        'nach unzulässigen Zeichen untersuchen
        For i = 1 To Len(Datei)
            Kopie = Mid(Datei, i, 1)

            'die unzulässigen Zeichen sind in der Kontrollkonstanten UZ aufgelistet
            'wenn ein Zeichen gefunden wird, wird die Benachrichtigung im
            'Textfeld angezeigt 
            If UZ.Contains(Kopie) Then
                ' Multiline is needed for vbNewLine to show as separate lines.
                txt.Multiline = True
                txt.Text = DNG & vbNewLine & "Ungültige Zeichen. " & _
                    "Unzulässig sind \*:?/" & vbNewLine & _
                    "Als Joker ist nur der * am Ende des Suchworts zulässig!"
                txt.SelectAll()
                txt.Refresh()
                'Ausgang sicherstellen
                Exit Sub
            End If

        Next i

        txt.ReadOnly = True
        Button.Visible = False
        ' Stoppen sits at the same position as Button, so it takes its place.
        Stoppen.Visible = True
        Stoppen.Focus()
        snd(CWarten)

        'Starten des Hintergrundprozesses
        BackgroundWorker1.RunWorkerAsync(60000)

    End Sub

    Private Sub Lst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Lst.KeyPress
        Dim dateinummer As Integer

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                ' The count check keeps the "no hits" entry from being copied.
                If GefundeneOrdnerAnzahl > 0 AndAlso Lst.SelectedItem IsNot Nothing Then
                    Clip = Lst.SelectedItem
                    Clipboard.Clear()
                    Clipboard.SetText(Clip)
                    'Dateifunktion bereithalten
                    'Datei öffnen
                    dateinummer = FreeFile()

                    ' Output mode overwrites the file, so it only ever holds the last chosen path.
                    FileOpen(dateinummer, Application.StartupPath _
                        & "\Dateiordner", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                    Print(dateinummer, Clip)
                    FileClose(dateinummer)
                End If
                ' Enter closes the form whether or not a path was copied.
                Me.Close()
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

End Class
