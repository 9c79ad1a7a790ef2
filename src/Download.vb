Imports System.Diagnostics.Tracing
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Windows.Forms.ListView
Imports System.Xml.Schema

Public Class Download
    ''' <summary>
    ''' Class-level loop counter shared by the load and download handlers; each handler resets it in
    ''' its own For loops.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Index of the last filled row in Liste, or -1 when nothing was checked, so every For i = 0 To
    ''' Pos loop then runs zero times.
    ''' </summary>
    Dim Pos As Integer
    ''' <summary>
    ''' Rows 0 through Pos are filled in checked-item order, and Button1_Click reads the same rows,
    ''' so row i always matches ListView row i.
    ''' </summary>
    Dim Liste(5, 2) As String
    '0: Modulname
    '1: Downloadpfad Internet
    '2: Ablagepfad im Zielsystem
    Private Sub Download_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' On the machine named DEV-PC the login boxes are prefilled, so the download can start
        ' without typing credentials.
        If Environment.MachineName = "DEV-PC" Then
            TextBox1.Text = "<USERNAME>"
            TextBox2.Text = "<PASSWORD>"
        End If
        ' Starting at -1 makes the first checked entry land in row 0.
        Pos = -1
        For i = 0 To Form1.CLB1.Items.Count - 1
            If Form1.CLB1.GetItemChecked(i) Then
                Pos = Pos + 1
                Liste(Pos, 0) = Form1.CLB1.Items(i)
                ' Maps the entry's display text to its download URL; text without a matching case
                ' leaves column 1 unset.
                Select Case Liste(Pos, 0)
                    Case "Access RunTime-Umgebung 2016 installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/accessruntime_2016_x86_de.exe"
                    Case "Diana Systemumgebung installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/setup_zalvinia_diana.exe"
                    Case "Diana 2021 (64bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana2021-x64.zip"
                    Case "Diana 2021 (32bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana2021-x32.zip"
                    Case "Diana 2016 (64bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana-x64.zip"
                    Case "Diana 2016 (32bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana-x32.zip"
                    Case "Diana 2013 (32bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana2013-32x.zip"
                    Case "Diana 2010 (32bit) installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/diana2010.zip"
                    Case "TerraJAGD installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/setup_zalvinia_terrajagd.exe"
                    Case "TerraJAGDView+ installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/setup_zalvinia_terrajagdviewplus.exe"
                    Case "TerraJAGDView installieren"
                        Liste(Pos, 1) = "https://downloads.example/kundenbereich/diana/32bit/setup_zalvinia_terrajagdview.exe"
                End Select
            End If
        Next
        ' Adds one ListView row per Liste row with the status "warten" in the second column, so
        ' indexes match between the two.
        ListView1.Items.Clear()
        For i = 0 To Pos
            ListView1.Items.Add(Liste(i, 0))
            ListView1.Items.Item(i).SubItems.Add("warten")
        Next i
        ListView1.HeaderStyle = ColumnHeaderStyle.Nonclickable

    End Sub

    ''' <summary>
    ''' Closes the form without downloading anything.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Link, Pfad As String
        Dim Req As System.Net.HttpWebRequest
        Dim Rsp As System.Net.HttpWebResponse
        Dim Reader As System.IO.BinaryReader = Nothing
        Dim Writer As System.IO.BinaryWriter = Nothing
        Dim Stream As System.IO.FileStream = Nothing
        ' Declares 1025 bytes, but every read asks for at most 1024.
        Dim Buffer(1024) As Byte
        Dim BytesRead As Integer = 0
        Dim CntBytes As Integer = 0
        Dim FileLenght As Integer = 0

        Button1.Enabled = False 'kein zweiter Start, solange der Download läuft
        ' Deletes the top-level files in an existing install folder, so it holds only this run's
        ' downloads; subfolders are left alone.
        If Directory.Exists("C:\ZALVINIA\Install") Then
            Dim Files() = Directory.GetFiles("C:\ZALVINIA\Install")
            For Each s In Files
                System.IO.File.Delete(s)
            Next s
        Else
            My.Computer.FileSystem.CreateDirectory("C:\ZALVINIA\Install")
        End If

        For i = 0 To Pos
            ListView1.Items.Item(i).SubItems(1) = New ListViewItem.ListViewSubItem(ListView1.Items.Item(i), "Download")
            ListView1.Refresh()
            Link = Liste(i, 1)
            ' Takes the characters after the last "/" as the file name; for a link ending in
            ' "/diana2010.zip" the count passed is 13, which gives "diana2010.zip".
            Pfad = "C:\ZALVINIA\Install\" & RightStr(Link, Len(Link) - InStrRev(Link, "/"))
            ' Stores the local path so the install phase can find the file.
            Liste(i, 2) = Pfad 'Zieldatnname eintragen
            ' Without this the item's own style overrides sub-item colors, and the red/green
            ' status color would not show.
            ListView1.Items.Item(i).UseItemStyleForSubItems = False

            ListView1.Items.Item(i).SubItems.Item(1).ForeColor = Color.Red
            Try
                Req = System.Net.WebRequest.Create(Link)
                Req.Credentials = New System.Net.NetworkCredential(TextBox1.Text, TextBox2.Text)
                Rsp = Req.GetResponse()
                FileLenght = Rsp.ContentLength
                ' FileMode.Create overwrites a file of the same name.
                Stream = New System.IO.FileStream(Pfad, System.IO.FileMode.Create)
                Reader = New System.IO.BinaryReader(Rsp.GetResponseStream())
                Writer = New System.IO.BinaryWriter(Stream)
                CntBytes = 0
                ' Ends when Read returns 0; that last pass writes zero bytes and changes nothing.
                Do
                    BytesRead = Reader.Read(Buffer, 0, 1024)
                    Writer.Write(Buffer, 0, BytesRead)
                    CntBytes = CntBytes + BytesRead
                    If FileLenght > 0 Then 'ohne Längenangabe (-1) kein Fortschritt
                        ' Example: 512 of 2048 bytes gives 25; the Double result is converted to
                        ' the bar's Integer value.
                        ProgressBar1.Value = CntBytes / FileLenght * 100
                        ProgressBar1.Refresh()
                        Label3.Text = "Downloadverlauf: " & Math.Round(CntBytes / FileLenght * 100) & " %"
                    End If
                    ' Keeps the window repainting during the blocking reads; Button1 is already
                    ' disabled, so a second click cannot start another run.
                    Application.DoEvents()
                Loop Until BytesRead = 0
            Catch ex As Exception
                ' Any failure in the request or the copy shows this message and ends the whole
                ' application, so later files are never fetched.
                MsgBox("Download konnte nicht durchgeführt werden, Aktion wird abgebrochen ...", MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End Try
            ProgressBar1.Value = 99
            ListView1.Items.Item(i).SubItems.Item(1).ForeColor = Color.Green
            ProgressBar1.Refresh()
            ' Closing the writer flushes the file, so the install phase finds it complete.
            Writer.Close()
            Reader.Close()
            Stream.Close()
        Next i
        ' Runs installers and unpacks archives only when Form1.Label2 reads "install"; otherwise
        ' the files just stay in the folder.
        If Form1.Label2.Text = "install" Then
            Dim Wechsel As Process
            Wechsel = New Process
            For i = 0 To Pos
                ' Compares the last three characters in upper case, so ".exe" and ".EXE" both run;
                ' every other file is treated as a zip archive.
                If UCase(RightStr(Liste(i, 2), 3)) = "EXE" Then
                    Wechsel.StartInfo.FileName = Liste(i, 2)
                    Wechsel.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    Wechsel.Start()
                    ' Waiting makes the installers run one at a time, in list order.
                    Wechsel.WaitForExit()
                    Wechsel.Close()
                Else
                    Dim writeToDir As String = "C:\ZALVINIA\Diana"
                    Dim myZIP As String = Liste(i, 2)
                    ' Removes the existing .Mde file first, so the copy from the archive replaces
                    ' it.
                    If IO.File.Exists("C:\ZALVINIA\Diana\Diana.Mde") Then IO.File.Delete("C:\ZALVINIA\Diana\Diana.Mde")
                    ZipUnzip.UnzipAll(myZIP, writeToDir)
                End If
            Next
        End If
        ' Ends the application after the downloads, whether or not the install phase ran.
        System.Windows.Forms.Application.Exit()
    End Sub

End Class
