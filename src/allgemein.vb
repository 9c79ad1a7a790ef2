''' <summary>
''' Shared helpers for string handling, tool paths built from the TERRA_PATH_DATA and TERRA_PATH_BIN
''' environment variables, running MAC command files, and reading a colour look-up file from the
''' folder stored in the SYS registry value under HKEY_CURRENT_USER. The path helpers use AddBS to
''' add a missing trailing backslash. CheckObjektname reports problems to the user through message
''' boxes and returns True when it rejects a name.
''' </summary>
Module allgemein
    Public DEB As Boolean

    ''' <summary>
    ''' Appends a backslash unless the text already ends with one, so an empty string becomes \ and
    ''' C:\Data becomes C:\Data\.
    ''' </summary>
    Function AddBS(Wert As String) As String
        If Right(Wert, 1) <> "\" Then
            Wert = Wert & "\"
        End If
        AddBS = Wert

    End Function

    ' Trim oder LEFT durch Bufferentry Fehler ( Leerzeichen am Ende ) in VB nicht möglich
    ' Als Alternative hier nun eigener Befehl
    Public Function LeftStr(ByVal sText As String, ByVal nLen As Integer) As String
        ' A length longer than the text is clamped, so LeftStr("ab", 5) returns "ab" instead of
        ' throwing.
        If nLen > sText.Length Then
            nLen = sText.Length
        End If
        Return sText.Substring(0, nLen)
    End Function
    Public Function RightStr(ByVal sText As String, ByVal nLen As Integer) As String
        If nLen > sText.Length Then
            nLen = sText.Length
        End If
        ' Takes the last nLen characters, e.g. RightStr("job.mac", 3) gives "mac".
        Return sText.Substring(sText.Length - nLen)
    End Function

    ' Liefert TerraTEMP Pfad
    Public Function GetTerraTEMP() As String
        ' No backslash follows TEMP, so callers must add one before appending a file name.
        GetTerraTEMP = AddBS(Environment.GetEnvironmentVariable("TERRA_PATH_DATA")) & "TEMP"
    End Function

    'Aufruf von Terra - Befehlen - Block 
    Public Function TerraDDE(ByVal DDE As String) As Integer
        ' Only arguments whose last three characters are MAC, in any letter case, are run, and the
        ' whole argument is passed to Terra_DDE.exe; the result is the process ID from Shell,
        ' while any other ending shows a message and returns 0.
        Select Case UCase(RightStr(DDE, 3))
            Case "MAC"
                TerraDDE = Shell(AddBS(Environment.GetEnvironmentVariable("TERRA_PATH_BIN")) & "Terra_DDE.exe " & DDE, AppWinStyle.MinimizedFocus)
            Case Else
                MsgBox("Kommando wird nicht unterstützt, wenden Sie sich an den Hersteller", MsgBoxStyle.Information)
                TerraDDE = 0
        End Select
    End Function


    Public Function GetTerraColor(ByVal Index As Long) As System.Drawing.Color
        Dim fs As System.IO.StreamReader
        Dim regbase As String
        Dim tLine As String
        Dim tLong As Long
        Dim farbsatz() As String

        ' The SYS value is joined directly to the file name, so it has to end in a path separator.
        regbase = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TerraCAD\Einstellungen").GetValue("SYS")
        fs = New IO.StreamReader(regbase & "TerraCAD.LUT", System.Text.Encoding.GetEncoding(1252))
        tLine = ""
        Dim SetParms() As String
        SetParms = {" "}
        ' Reads Index + 1 lines and keeps the last one, so Index is zero-based: Index 2 returns
        ' the colour on the third line, whose first three space-separated fields are red, green
        ' and blue.
        For tLong = 0 To Index
            tLine = fs.ReadLine()
        Next
        fs.Close()

        farbsatz = tLine.Split(SetParms, StringSplitOptions.RemoveEmptyEntries)
        GetTerraColor = Drawing.Color.FromArgb(CLng(farbsatz(0)), CLng(farbsatz(1)), CLng(farbsatz(2)))
    End Function
    Public Sub GetTerraColors(ByRef ColorsArr As Object)
        Dim ColorText As String
        Dim fs As System.IO.StreamReader
        Dim regbase As String
        Dim readlong As Long
        Dim tLine As String
        Dim tLong As Long
        Dim farbsatz() As String

        regbase = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TerraCAD\Einstellungen").GetValue("SYS")
        fs = New IO.StreamReader(regbase & "TerraCAD.LUT", System.Text.Encoding.GetEncoding(1252))
        tLine = ""
        Dim SetParms() As String
        SetParms = {" "}
        ' Rows 0 to 4 hold the fields and there is one column per file line; columns start at 0 to
        ' 50 and grow by 50 whenever the count reaches the upper bound.
        ReDim ColorsArr(4, 50)
        readlong = 0
        tLine = fs.ReadLine()
        Do
            farbsatz = tLine.Split(SetParms, StringSplitOptions.RemoveEmptyEntries)
            ColorsArr(0, readlong) = farbsatz(0)
            ColorsArr(1, readlong) = farbsatz(1)
            ColorsArr(2, readlong) = farbsatz(2)
            ' Row 3 is filled only for lines with exactly four fields; with five or more fields,
            ' those from the fifth on are rejoined with single spaces into row 4.
            If UBound(farbsatz) = 3 Then
                ColorsArr(3, readlong) = farbsatz(3)
            End If
            If UBound(farbsatz) > 3 Then
                ColorText = farbsatz(4)
                For tLong = 5 To UBound(farbsatz)
                    ColorText = ColorText & " " & farbsatz(tLong)
                Next
                ColorsArr(4, readlong) = ColorText
            End If
            readlong = readlong + 1
            If readlong = UBound(ColorsArr, 2) Then
                ReDim Preserve ColorsArr(4, UBound(ColorsArr, 2) + 50)
            End If
            tLine = fs.ReadLine()
        Loop While Not tLine Is Nothing
        fs.Close()
        ' Trims the unused columns so the upper bound is the last line read.
        ReDim Preserve ColorsArr(4, readlong - 1)
    End Sub


    Public Function GetTerraReg(ByVal Key As String, ByVal Name As String)
        GetTerraReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Key).GetValue(Name)
    End Function

    ' Ersetzt Komma durch Punkt
    Public Function KonvKommaPunkt(ByVal Text As String, Optional ByVal Max As Integer = 0) As String
        Dim Loc As Long
        Dim VarText As String
        If Max = 0 Then Max = Len(Text)
        VarText = Text
        Loc = InStr(VarText, ",")
        ' Only commas at 1-based positions up to Max are changed: "1,5,3" with Max 2 becomes
        ' "1.5,3", because the next comma, at position 4, ends the loop.
        If Loc <= Max Then
            Do While Loc > 0 Or Loc > Max
                Mid$(VarText, Loc, 1) = "."
                Loc = InStr(VarText, ",")
                If Loc > Max Then Exit Do
            Loop
        End If
        KonvKommaPunkt = VarText
    End Function

    ' Prüft den Objektnamen auf Länge und ungültige Zeichen
    Public Function CheckObjektname(ByVal Name As String) As Boolean
        ' True means the name is rejected: it is empty, it is too long and the user declined, or
        ' it contains a character invalid in file names. Answering Yes to the length question only
        ' continues the checks; the name is not shortened here.
        CheckObjektname = True

        If Len(Name) = 0 Then
            MsgBox("Sie haben keinen Objektnamen definiert!", MsgBoxStyle.Exclamation, "EXIF - Fotosymbol einlesen/setzten")
            Exit Function
        End If

        If Len(Name) > 16 Then
            If MessageBox.Show("Der gewünschte Objektname ist länger als 16 Zeichen. Soll der Name automatisch gekürzt werden?", "EXIF - Fotosymbol einlesen/setzten", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Function
            End If
        End If
        Dim invalid As Char
        For Each invalid In IO.Path.GetInvalidFileNameChars()
            If InStr(Name, invalid) > 0 Then
                MsgBox("Objektname enthält ungültiges Zeichen:  " & invalid, MsgBoxStyle.Exclamation)
                Exit Function
            End If
        Next

        CheckObjektname = False
    End Function

    ' Punkte entfernen
    Public Function DelPunkte(ByVal Text As String, Optional ByVal Max As Integer = 0) As String
        Dim Loc As Long
        Dim VarText As String
        If Max = 0 Then Max = Len(Text)
        VarText = Text
        Loc = InStr(VarText, ".")
        ' Each removal shifts later characters left, so Max is compared with the shortened text:
        ' "1.2.3" with Max 3 loses both dots and gives "123".
        If Loc <= Max Then
            Do While Loc > 0 Or Loc > Max
                VarText = Mid(VarText, 1, Loc - 1) & Mid(VarText, Loc + 1)
                Loc = InStr(VarText, ".")
                If Loc > Max Then Exit Do
            Loop
        End If
        DelPunkte = VarText
    End Function

End Module
