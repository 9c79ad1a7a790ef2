' Die Aufgaben des Programms über Form1, Form2 und Download gegen die Stand-ins aus stubs/.
Public Class FormularTests
    Implements IDisposable

    ''' <summary>
    ''' This value is written as the App Paths entry of MSACCESS.exe.
    ''' </summary>
    Const Access2016 = "C:\Program Files (x86)\Microsoft Office\Office16\"
    ''' <summary>
    ''' These are the files the download stub serves, relative to stubs/. They are compared byte for
    ''' byte with what was downloaded.
    ''' </summary>
    Const Ausgeliefert = "out/www/kundenbereich/diana/32bit/"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts in stubs/out/lauf as its
    ''' current directory.
    ''' </summary>
    Public Sub New()
        Environment.CurrentDirectory = StubPfad("out/lauf")
    End Sub

    ''' <summary>
    ''' Setting the My.Forms defaults to Nothing disposes them, so the next test's Starten gets a
    ''' fresh Form1.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        My.Forms.Form1 = Nothing
        My.Forms.Form2 = Nothing
        My.Forms.Download = Nothing
    End Sub

    <Fact>
    Public Sub Start_ZeigtInfozeilenTitelUndPlan()
        ' No Access and no product are set, so the plan starts with the Access runtime and Form2
        ' is never asked.
        Zustand(Nothing, "63-MDE", True, Nothing)
        Using A As New Antworten()
            Dim F = Starten()
            Dim Zeilen = F.ListView1.Items.Cast(Of ListViewItem)()
            Assert.Equal({"Betriebssystem:", "Word:", "Excel:", "Access:", "Diana:", "TalnoRio:"}, Zeilen.Select(Function(Z) Z.Text))
            Assert.Equal({"nicht installiert", "nicht installiert", "nicht installiert", "Diana.Mde  63-MDE"}, Zeilen.Skip(1).Take(4).Select(Function(Z) Z.SubItems(1).Text))
            ' Only the start is fixed, because the rest of the TalnoRio line is not checked here.
            Assert.StartsWith("TalnoRio.Exe  7.2.17.97  -  ", Zeilen(5).SubItems(1).Text)
            Assert.Equal("Diana / TalnoRio - Installationsassistent   (1.0.0)", F.Text)
            Assert.Equal({"Access RunTime-Umgebung 2016 installieren", "Diana Systemumgebung installieren", "Diana 2016 (32bit) installieren"}, Plan(F))
        End Using
    End Sub

    ' Access 2016/2019 (32bit) wählt Diana 2016 (32bit); ohne Produkt in der Registry fragt Form2.
    <Theory>
    <InlineData("TerraJAGDView+", "101")>
    <InlineData(Nothing, "Label2")>
    Public Sub Plan_MitAccessUndProduktabfrage(Wahl As String, Code As String)
        ' TalnoRio is not installed and no product is stored, so Form2 opens during start.
        Zustand(Access2016, "63-MDE", False, Nothing)
        Using A As New Antworten(Sub(D)
                                     Dim P = DirectCast(D, Form2)
                                     ' If Wahl matches no radio button, none is checked, Form2
                                     ' writes nothing, and Label2 keeps its designer text
                                     ' "Label2".
                                     P.RadioButton2.Checked = (Wahl = P.RadioButton2.Text)
                                     ' The click is queued so that it runs after Form2's modal
                                     ' loop has started.
                                     P.BeginInvoke(New Action(AddressOf P.Button1.PerformClick))
                                 End Sub)
            Dim F = Starten()
            Assert.Equal("Access 2016/2019  (32bit)", F.ListView1.Items(3).SubItems(1).Text)
            Assert.Equal(Code, F.Label2.Text)
            Dim Erwartet = {"Diana Systemumgebung installieren", "Diana 2016 (32bit) installieren"}
            ' The chosen product is expected as the last plan entry.
            If Wahl IsNot Nothing Then Erwartet = Erwartet.Concat({Wahl & " installieren"}).ToArray()
            Assert.Equal(Erwartet, Plan(F))
        End Using
    End Sub

    <Fact>
    Public Sub NurDownloads_LaedtDieAngehaktenDateien()
        Zustand(Nothing, "63-MDE", True, Nothing)
        If Directory.Exists("/ZALVINIA/Install") Then Directory.Delete("/ZALVINIA/Install", True)
        ' Ein zweiter Klick auf OK, während der Download läuft, darf ihn nicht stören.
        Using A As New Antworten(Sub(D)
                                     Dim L = DirectCast(D, Download)
                                     Dim Nochmal As EventHandler = Nothing
                                     Nochmal = Sub()
                                                   RemoveHandler L.Label3.TextChanged, Nochmal
                                                   L.Button1.PerformClick()
                                               End Sub
                                     AddHandler L.Label3.TextChanged, Nochmal
                                     Anmelden(D, "kunde", "geheim")
                                 End Sub)
            Dim F = Starten()
            ' Unchecking entry 0, the Access runtime, leaves the two Diana downloads.
            F.CLB1.SetItemChecked(0, False)
            Klicken(F.Button2)
            Assert.Empty(A.Meldungen)
        End Using
        ' The folder was deleted beforehand, so it holds only the files from this run.
        Assert.Equal({"diana-x32.zip", "setup_zalvinia_diana.exe"}, Directory.GetFiles("/ZALVINIA/Install").Select(AddressOf Path.GetFileName).OrderBy(Function(N) N))
        For Each Datei In Directory.GetFiles("/ZALVINIA/Install")
            Assert.Equal(File.ReadAllBytes(StubPfad(Ausgeliefert & Path.GetFileName(Datei))), File.ReadAllBytes(Datei))
        Next
    End Sub

    <Fact>
    Public Sub Download_MitFalschemPasswort_Meldet()
        Zustand(Nothing, "63-MDE", True, Nothing)
        ' A wrong password must end in exactly one message and not in an exception.
        Using A As New Antworten(Sub(D) Anmelden(D, "kunde", "falsch"))
            Klicken(Starten().Button2)
            Assert.Equal({"Download konnte nicht durchgeführt werden, Aktion wird abgebrochen ..."}, A.Meldungen)
        End Using
    End Sub

    <Fact>
    Public Sub Installation_StartetInstallerInPlanfolgeUndEntpacktDiana()
        ' Produkt "100" is already stored, so no Form2 opens, and the plan ends with the TerraJAGD
        ' setup.
        Zustand(Nothing, "63-MDE", False, "100")
        ' Both files are deleted so that the asserts only see this run's output.
        File.Delete(Protokoll)
        File.Delete("/ZALVINIA/Diana/Diana.Mde")
        Using A As New Antworten(Sub(D) Anmelden(D, "kunde", "geheim"))
            Klicken(Starten().Button1)
        End Using
        ' The stub logs only file names, with no arguments, and it logs them in the order of the
        ' plan.
        Assert.Equal({"accessruntime_2016_x86_de.exe", "setup_zalvinia_diana.exe", "setup_zalvinia_terrajagd.exe"}, File.ReadAllLines(Protokoll))
        Assert.Equal(File.ReadAllText(StubPfad("out/Diana.Mde")), File.ReadAllText("/ZALVINIA/Diana/Diana.Mde"))
    End Sub
End Class
