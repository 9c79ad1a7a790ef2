' Thin wrappers over ZipFile: UnzipAll extracts an archive into a folder, and ZipPfad packs a
' folder into an archive.
Imports System.IO.Compression
Module ZipUnzip
    Public Sub UnzipAll(ByVal ZipDatei As String, ByVal ZielPfad As String)
        ZipFile.ExtractToDirectory(ZipDatei, ZielPfad)
    End Sub

    Public Sub ZipPfad(ByVal ZipDatei As String, ByVal QuellPfad As String)
        ZipFile.CreateFromDirectory(QuellPfad, ZipDatei)
    End Sub
End Module
