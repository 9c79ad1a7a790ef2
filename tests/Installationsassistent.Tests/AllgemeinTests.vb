' Die Hilfsaufrufe aus allgemein.vb und ZipUnzip.vb.
Public Class AllgemeinTests

    ''' <summary>
    ''' AddBS appends a backslash only when one is missing, so an empty string becomes "\". LeftStr
    ''' and RightStr return the whole string when the count is larger than its length.
    ''' </summary>
    <Fact>
    Public Sub Texthilfen()
        Assert.Equal("C:\a\", AddBS("C:\a"))
        Assert.Equal("C:\a\", AddBS("C:\a\"))
        Assert.Equal("\", AddBS(""))
        Assert.Equal("ab", LeftStr("abc", 2))
        Assert.Equal("abc", LeftStr("abc", 9))
        Assert.Equal("bc", RightStr("abc", 2))
        Assert.Equal("abc", RightStr("abc", 9))
        ' Without a second argument DelPunkte removes every dot. The asserted cases fit reading
        ' the second argument as a 1-based position: "1.2.3" with 2 loses only the dot at position
        ' 2. Likewise "12,5" with 2 stays unchanged, because position 2 holds "2" and not a comma.
        Assert.Equal("721797", DelPunkte("7.2.17.97"))
        Assert.Equal("12.3", DelPunkte("1.2.3", 2))
        Assert.Equal("1.5.3", KonvKommaPunkt("1,5,3"))
        Assert.Equal("1.5,3", KonvKommaPunkt("1,5,3", 2))
        Assert.Equal("12,5", KonvKommaPunkt("12,5", 2))
    End Sub

    ''' <summary>
    ''' CheckObjektname returns False for an accepted name and True when it rejects one, and each
    ''' rejection or question shows one message.
    ''' </summary>
    <Fact>
    Public Sub CheckObjektname_PrueftLaengeUndZeichen()
        Using A As New Antworten()
            Assert.False(CheckObjektname("Hochsitz 1"))
            Assert.True(CheckObjektname(""))
            Assert.True(CheckObjektname("Hochsitz/1"))
            ' For a name over 16 characters ("Hochsitz am Waldrand" has 20), answering No rejects
            ' the name and answering Yes accepts it.
            A.MeldungsAntwort = DialogResult.No
            Assert.True(CheckObjektname("Hochsitz am Waldrand"))
            A.MeldungsAntwort = DialogResult.Yes
            Assert.False(CheckObjektname("Hochsitz am Waldrand"))
            ' The valid name shows no message, the empty and the slash names one each, and each
            ' long-name call one, giving 4.
            Assert.Equal(4, A.Meldungen.Count)
            Assert.Equal("Sie haben keinen Objektnamen definiert!", A.Meldungen(0))
            Assert.Equal("Objektname enthält ungültiges Zeichen:  /", A.Meldungen(1))
            Assert.StartsWith("Der gewünschte Objektname ist länger als 16 Zeichen.", A.Meldungen(2))
        End Using
    End Sub

    ''' <summary>
    ''' SYS gets a trailing "/" so that Sys &amp; "TerraCAD.LUT" is a valid path. The file has 3
    ''' lines plus 57 filler lines, 60 in all.
    ''' </summary>
    <Fact>
    Public Sub TerraCAD_EinstellungenUndFarben()
        Dim Sys = NeuerOrdner() & "/"
        Setze("HKEY_CURRENT_USER\Software\TerraCAD\Einstellungen", "SYS", Sys)
        File.WriteAllLines(Sys & "TerraCAD.LUT", {"255 0 0", "0  128   255 7", "1 2 3 4 Rot  Hell"}.Concat(Enumerable.Repeat("9 9 9", 57)))
        Environment.SetEnvironmentVariable("TERRA_PATH_DATA", "D:\Terra")
        Assert.Equal("D:\Terra\TEMP", GetTerraTEMP())
        Assert.Equal(Sys, GetTerraReg("Software\TerraCAD\Einstellungen", "SYS"))
        Assert.Equal(Color.FromArgb(255, 0, 0), GetTerraColor(0))
        Assert.Equal(Color.FromArgb(0, 128, 255), GetTerraColor(1))
        Dim Farben As Object = Nothing
        GetTerraColors(Farben)
        Assert.Equal(59, UBound(Farben, 2))
        Assert.Equal({"0", "128", "255", "7", Nothing}, Enumerable.Range(0, 5).Select(Function(R) Farben(R, 1)))
        Assert.Equal({"1", "2", "3", Nothing, "Rot Hell"}, Enumerable.Range(0, 5).Select(Function(R) Farben(R, 2)))
        Assert.Equal("9", Farben(2, 59))
    End Sub

    ''' <summary>
    ''' TERRA_PATH_BIN points to the stub Terra_DDE.exe, which logs its call to Protokoll.
    ''' </summary>
    <Fact>
    Public Sub TerraDDE_StartetNurMacBefehle()
        Environment.SetEnvironmentVariable("TERRA_PATH_BIN", StubPfad("out/terra"))
        File.Delete(Protokoll)
        Using A As New Antworten()
            ' A name without .mac returns 0 and only shows the message.
            Assert.Equal(0, TerraDDE("Plan.txt"))
            Assert.Equal({"Kommando wird nicht unterstützt, wenden Sie sich an den Hersteller"}, A.Meldungen)
        End Using
        ' A .mac name returns non-zero, but the stub writes its log later, so the loop polls for
        ' up to 100 × 100 ms.
        Assert.NotEqual(0, TerraDDE("Plan.mac"))
        For Warten = 1 To 100
            If File.Exists(Protokoll) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"Terra_DDE.exe Plan.mac"}, File.ReadAllLines(Protokoll))
    End Sub

    ''' <summary>
    ''' The archive holds the folder's contents without the folder itself, so Diana.Mde lands
    ''' directly in Ziel. Zipping again onto an existing archive throws an IOException.
    ''' </summary>
    <Fact>
    Public Sub ZipPfadUndUnzipAll()
        Dim Ordner = NeuerOrdner()
        Dim Quelle = Directory.CreateDirectory(Path.Combine(Ordner, "Quelle")).FullName
        File.WriteAllText(Path.Combine(Quelle, "Diana.Mde"), "Inhalt")
        Dim Zip = Path.Combine(Ordner, "diana.zip")
        ZipPfad(Zip, Quelle)
        UnzipAll(Zip, Path.Combine(Ordner, "Ziel"))
        Assert.Equal("Inhalt", File.ReadAllText(Path.Combine(Ordner, "Ziel", "Diana.Mde")))
        Assert.Throws(Of IOException)(Sub() ZipPfad(Zip, Quelle))
    End Sub
End Class
