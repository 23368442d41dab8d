' Stand-in für ein Mitglied der VB-Laufzeit unter Mono: deren GetAttr findet einen Pfad
' mit Laufwerksbuchstabe und Backslash nicht ("C:\Daten"), wohl aber "C:/Daten".
' Ein Laufwerk ist hier ein Ordner "C:", "D:", ... im Startordner (siehe README).
' Form1 ruft GetAttr ohne Namensraum auf und landet so hier.
Module Laufwerke
    Public Function GetAttr(ByVal PathName As String) As FileAttribute
        'Backslash durch Schrägstrich ersetzen und an die VB-Laufzeit weitergeben
        Return Microsoft.VisualBasic.FileSystem.GetAttr(PathName.Replace("\", "/"))
    End Function
End Module
