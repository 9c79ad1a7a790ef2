' Stand-in für die Programme des Herstellers (Installer, TalnoRio.Exe, Terra_DDE.exe): schreibt eine
' Zeile mit seinem Dateinamen und seinen Argumenten in herstellerprogramme.log im TEMP-Ordner und endet.
Module Herstellerprogramm
    Sub Main(ByVal Args() As String)
        Dim Zeile As String = System.IO.Path.GetFileName(System.Reflection.Assembly.GetEntryAssembly().Location) & " " & String.Join(" ", Args)
        System.IO.File.AppendAllText(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "herstellerprogramme.log"), Zeile.Trim() & vbCrLf)
    End Sub
End Module
