<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Hilfen
    Public ReadOnly Protokoll As String = Path.Combine(Path.GetTempPath(), "herstellerprogramme.log")

    ' Pfad in stubs/ des Repositorys (setup.sh hat out/ angelegt).
    Function StubPfad(Teil As String) As String
        Dim Ordner = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(Ordner.FullName, "stubs"))
            Ordner = Ordner.Parent
        Loop
        Return Path.Combine(Ordner.FullName, "stubs", Teil)
    End Function

    Function NeuerOrdner() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ' Setzt einen Registry-Wert; Nothing löscht ihn.
    Sub Setze(Schluessel As String, Name As String, Wert As String)
        Dim Basis = If(Schluessel.StartsWith("HKEY_LOCAL_MACHINE"), Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.CurrentUser)
        Using K = Basis.CreateSubKey(Schluessel.Substring(Schluessel.IndexOf("\") + 1))
            If Wert Is Nothing Then K.DeleteValue(Name, False) Else K.SetValue(Name, Wert)
        End Using
    End Sub

    ' Installierter Stand: Access-Pfad, Diana-Version, TalnoRio installiert, TalnoRio-Produktcode.
    Sub Zustand(Access As String, Diana As String, TalnoRio As Boolean, Produkt As String)
        Const AppPaths = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\"
        Setze(AppPaths & "Winword.exe", "Path", Nothing)
        Setze(AppPaths & "Excel.exe", "Path", Nothing)
        Setze(AppPaths & "MSACCESS.exe", "Path", Access)
        Setze("HKEY_CURRENT_USER\SOFTWARE\DIANA", "Version", Diana)
        Setze("HKEY_CURRENT_USER\SOFTWARE\TalnoRio", "Installationspfad", If(TalnoRio, "C:\TalnoRio", Nothing))
        Setze("HKEY_CURRENT_USER\SOFTWARE\TalnoRio", "Produkt", Produkt)
        Environment.SetEnvironmentVariable("TERRA_PATH_BIN", StubPfad("out/terra"))
    End Sub

    ' Öffnet Form1 wie das Programm und wartet, bis der Timer Infozeilen und Plan gefüllt hat.
    Function Starten() As Form1
        Dim F = My.Forms.Form1
        F.Show()
        Do While F.Timer1.Enabled
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return F
    End Function

    Function Plan(F As Form1) As String()
        Return F.CLB1.Items.Cast(Of String)().ToArray()
    End Function

    ' Ein Knopf von Form1, der den Download-Dialog öffnet. Unter Mono ist Form1 nach dessen
    ' Application.Exit entsorgt, so dass das folgende Visible = True scheitert.
    Sub Klicken(Knopf As Button)
        Try
            Knopf.PerformClick()
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ' Trägt das Konto in den Download-Dialog ein und klickt OK.
    Sub Anmelden(F As Form, Benutzer As String, Passwort As String)
        Dim D = DirectCast(F, Download)
        D.TextBox1.Text = Benutzer
        D.TextBox2.Text = Passwort
        D.BeginInvoke(New Action(AddressOf D.Button1.PerformClick))
    End Sub
End Module

' Beantwortet Meldungen (MsgBox, MessageBox) und übergibt andere Dialoge an Antwort, solange es besteht.
Class Antworten
    Implements IDisposable

    Public ReadOnly Meldungen As New List(Of String)
    Public MeldungsAntwort As DialogResult = DialogResult.OK
    Private ReadOnly Antwort As Action(Of Form)
    Private ReadOnly Erledigt As New HashSet(Of Form)
    Private WithEvents Uhr As New Timer With {.Interval = 50}

    Sub New(Optional Antwort As Action(Of Form) = Nothing)
        Me.Antwort = Antwort
        Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles Uhr.Tick
        For Each F In Application.OpenForms.Cast(Of Form)().ToList()
            If Not F.Visible OrElse TypeOf F Is Form1 OrElse Not Erledigt.Add(F) Then Continue For
            If F.GetType().Name = "MessageBoxForm" Then
                Meldungen.Add(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F))
                F.DialogResult = MeldungsAntwort
            ElseIf Antwort IsNot Nothing Then
                Antwort(F)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Uhr.Dispose()
    End Sub
End Class
