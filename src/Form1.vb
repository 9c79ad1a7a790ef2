Imports System.Net
Imports System.IO

Public Class Form1

	'installierte Software überprüfen
	'Updateplan erstellen
	'neue Anforderungen ausdrucken
	'benötigte Downloads starten

	Private strTmp As String
	Private Pos As Integer
	Private Pos1 As Integer

	Private SInfo() As String
	Private IPlan(5) As String
	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
		' Any argument containing "/I" (case-insensitive) turns on the DEB message boxes.
		If InStr(Command$, "/I", CompareMethod.Text) Then
			DEB = True
		Else
			DEB = False
		End If
		'Infofelder (Labels) im ListView1 hinzufügen
		ListView1.Items.Add("Betriebssystem:")
		' Rows are addressed later by index: 0 OS, 1 Word, 2 Excel, 3 Access, 4 Diana, 5 TalnoRio.
		' Keep this order.
		ListView1.Items.Add("Word:")
		ListView1.Items.Add("Excel:")
		ListView1.Items.Add("Access:")
		ListView1.Items.Add("Diana:")
		ListView1.Items.Add("TalnoRio:")
		Text = "Diana / TalnoRio - Installationsassistent   (" & My.Application.Info.Version.Major.ToString & "." _
		 & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Revision.ToString & ")"
		Refresh()
		Timer1.Interval = 50
		Timer1.Enabled = True

	End Sub

	Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
		' Label2 is hidden and carries the chosen mode while the dialog is open.
		Label2.Text = "download"
		' Hides this form while the modal dialog runs.
		Visible = False
		Download.ShowDialog()
		Visible = True

	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		Label2.Text = "install"
		Visible = False
		'nur dann den Downloadmanager aufrufen
		Download.ShowDialog()
		Visible = True

	End Sub

	''' <summary>
	''' Runs once from the timer so the form is painted before the blocking download and registry
	''' reads. Disabling the timer first keeps it from firing again while this runs.
	''' </summary>
	Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
		Dim myLocalWebClient As WebClient
		Dim webtext As String
		' Untyped 4 x 3 array; rows 0 to 2 are MDE, BIC and TalnoRio. Columns are name, server
		' version and installed version.
		Dim Details(3, 2)

		'Cursor als Wartewelle darstellen
		Timer1.Enabled = False
		Cursor.Current = Cursors.WaitCursor

		'erst einmal schauen, ob es eine aktuellere Version des Assistenten gibt
		myLocalWebClient = New WebClient
		'Version und MDE/BIC aktuell ermittlen
		'Datei  aktversionen.txt  vom Server lesen

		'Auswertung:
		'In dem Text dann gem. Schema suchen und die aktuellen Version auswerten
		'Format:
		'INSTALLATIONSASSISTENT=5.0.0.0
		'MDE=64
		'BIC=8.0
		'TalnoRio=7.2.17.97
		'die Daten werden in einem 2-dim. Feld  Details(,)  abgelegt.
		'Spalte 0 enthält das Kennzeichen (Bezeichnung):  Details(0,0)
		'Spalte 1 enthält die Version:     Details(0,1)
		'Spalte 2 enthält die installierte Version:    Details(0,2)

		'webdatei lesen (string puffern)
		webtext = myLocalWebClient.DownloadString("https://www.softwarehaus.example/kundenbereich/aktversionen.txt")
		If DEB Then MsgBox(webtext, vbInformation)
		'Zeilenenden einheitlich CRLF, auch nach der letzten Zeile
		webtext = Replace(Replace(webtext, vbCrLf, vbLf), vbLf, vbNewLine) & vbNewLine

		'Version des Installationstools in strTmp
		Pos = InStr(webtext, "INSTALLATIONSASSISTENT=", CompareMethod.Text)
		Pos1 = InStr(Pos, webtext, vbNewLine)
		' Offset 23 is the length of "INSTALLATIONSASSISTENT=". Each key must be present, otherwise
		' Pos is 0 and InStr raises an error.
		strTmp = Mid$(webtext, Pos + 23, Pos1 - Pos - 23)
		Details(0, 0) = "INSTALLATIONSASSISTENT"
		Details(0, 1) = DelPunkte(strTmp, 0)
		' Major, Minor and Revision are joined without separators and Build is left out, e.g.
		' 5.0.x.0 gives "500", which CInt then compares as a number.
		strTmp = My.Application.Info.Version.Major.ToString & My.Application.Info.Version.Minor.ToString & My.Application.Info.Version.Revision.ToString
		If DEB Then MsgBox("Installationsassistenten " & Application.ProductVersion, vbInformation)
		' End terminates the whole process at once.
		If CInt(strTmp) < CInt(Details(0, 1)) Then
			'unbedingt neue Version des Assistenten laden
			strTmp = "Sie arbeiten nicht mit der neusten Version des Installationsassistenten." & vbNewLine & vbNewLine _
			 & "Bitte laden Sie sich diese von der Seite:  www.softwarehaus.example"
			MsgBox(strTmp, vbInformation)
			End
		End If
		' Row 0 of Details is reused for MDE from here on, so the assistant check above must stay
		' before this block.
		Pos = InStr(webtext, "MDE=", CompareMethod.Text)
		Pos1 = InStr(Pos, webtext, vbNewLine)
		strTmp = Mid$(webtext, Pos + 4, Pos1 - Pos - 4)
		Details(0, 0) = "MDE"
		Details(0, 1) = DelPunkte(strTmp, 0)
		'BIC in strTmp
		Pos = InStr(webtext, "BIC=", CompareMethod.Text)
		Pos1 = InStr(Pos, webtext, vbNewLine)
		strTmp = Mid$(webtext, Pos + 4, Pos1 - Pos - 4)
		Details(1, 0) = "BIC"
		Details(1, 1) = DelPunkte(strTmp, 0)
		'TalnoRio in strTmp
		Pos = InStr(webtext, "TalnoRio=", CompareMethod.Text)
		Pos1 = InStr(Pos, webtext, vbNewLine)
		strTmp = Mid$(webtext, Pos + 9, Pos1 - Pos - 9)
		Details(2, 0) = "TalnoRio"
		Details(2, 1) = DelPunkte(strTmp, 0)

		'über die My.Computer.Info Eigenschaften die Betriebssystemdaten laden

		'Betriebssystemdaten in ListView1 eintragen
		ListView1.Items(0).SubItems.Add(My.Computer.Info.OSFullName)
		' Without this, the ForeColor of the subitem is ignored and the row style is used.
		ListView1.Items(0).UseItemStyleForSubItems = False
		ListView1.Items(0).SubItems(1).ForeColor = Color.Gray

		'anstatt, wie früher, aus der Registry alle Produkte einzusehen, lesen wir über Registry-Einträge
		'die installierten Versionen zumindest von MS-Office, Ausnahmen: TalnoRio-Produkte und Zusatzprogramme (z.B. Diana-Tools)
		'Word-Installationspfad aus Registry lesen
		strTmp = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Winword.exe", "Path", Nothing))
		If DEB Then MsgBox("Word: " & strTmp, vbInformation)
		' UCase of a missing value gives "". Only the default Office install paths are recognised;
		' any other path shows "nicht installiert".
		Select Case UCase(strTmp)
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(1).SubItems.Add("Word 2021  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(1).SubItems.Add("Word 2021  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(1).SubItems.Add("Word 2016/2019  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(1).SubItems.Add("Word 2016/2019  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(1).SubItems.Add("Word 2013  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(1).SubItems.Add("Word 2013  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(1).SubItems.Add("Word 2010  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(1).SubItems.Add("Word 2010  (32bit)")
			Case Else
				ListView1.Items(1).SubItems.Add("nicht installiert")
		End Select
		ListView1.Items(1).UseItemStyleForSubItems = False
		ListView1.Items(1).SubItems(1).ForeColor = Color.Gray
		Refresh()

		'Excel-Installationspfad aus Registry lesen
		strTmp = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Excel.exe", "Path", Nothing))
		If DEB Then MsgBox("Excel: " & strTmp, vbInformation)
		Select Case UCase(strTmp)
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(2).SubItems.Add("Excel 2021  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(2).SubItems.Add("Excel 2021  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(2).SubItems.Add("Excel 2016/2019  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(2).SubItems.Add("Excel 2016/2019  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(2).SubItems.Add("Excel 2013  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(2).SubItems.Add("Excel 2013  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(2).SubItems.Add("Excel 2010  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(2).SubItems.Add("Excel 2010  (32bit)")
			Case Else
				ListView1.Items(2).SubItems.Add("nicht installiert")
		End Select
		ListView1.Items(2).UseItemStyleForSubItems = False
		ListView1.Items(2).SubItems(1).ForeColor = Color.Gray
		Refresh()

		'Access-Installationspfad aus Registry lesen
		strTmp = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\MSACCESS.exe", "Path", Nothing))
		If DEB Then MsgBox("Access: " & strTmp, vbInformation)
		Select Case UCase(strTmp)
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(3).SubItems.Add("Access 2021  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\ROOT\OFFICE16\"
				ListView1.Items(3).SubItems.Add("Access 2021  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(3).SubItems.Add("Access 2016/2019  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE16\"
				ListView1.Items(3).SubItems.Add("Access 2016/2019  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(3).SubItems.Add("Access 2013  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE15\"
				ListView1.Items(3).SubItems.Add("Access 2013  (32bit)")
			Case "C:\PROGRAM FILES\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(3).SubItems.Add("Access 2010  (64bit)")
			Case "C:\PROGRAM FILES (X86)\MICROSOFT OFFICE\OFFICE14\"
				ListView1.Items(3).SubItems.Add("Access 2010  (32bit)")
			Case Else
				ListView1.Items(3).SubItems.Add("nicht installiert")
		End Select
		ListView1.Items(3).UseItemStyleForSubItems = False
		ListView1.Items(3).SubItems(1).ForeColor = Color.Gray
		Refresh()

		'Diana  Version aus Registry lesen
		strTmp = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\DIANA", "Version", Nothing))
		If DEB Then MsgBox("Diana: " & strTmp, vbInformation)
		'mögliche Endung MDE eliminieren
		If Len(strTmp) Then
			ListView1.Items(4).SubItems.Add("Diana.Mde  " & strTmp)
			ListView1.Items(4).UseItemStyleForSubItems = False
			ListView1.Items(4).SubItems(1).ForeColor = Color.Gray
			' Keeps only the text before the first "-" of the registry value.
			strTmp = LeftStr(strTmp, InStr(strTmp, "-") - 1)
			Details(0, 2) = DelPunkte(Trim(strTmp), 0)
		Else
			ListView1.Items(4).SubItems.Add("konnte nicht gefunden werden")
			Details(0, 2) = 0
		End If
		ListView1.Items(4).UseItemStyleForSubItems = False
		ListView1.Items(4).SubItems(1).ForeColor = Color.Gray
		Refresh()


		'TalnoRio  Version aus Registry lesen
		strTmp = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\TalnoRio", "Installationspfad", Nothing))
		If DEB Then MsgBox("TalnoRio: " & strTmp, vbInformation)
		If Len(strTmp) > 0 Then
			strTmp = System.Environment.GetEnvironmentVariable("TERRA_PATH_BIN")
			If DEB Then MsgBox("TERRA_PATH_BIN: " & strTmp, vbInformation)
			If Len(strTmp) Then
				strTmp = AddBS(strTmp) & "TalnoRio.Exe"
				' The file must exist under TERRA_PATH_BIN; GetVersionInfo raises an error for a
				' missing file. The registry value is only checked for presence.
				Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(strTmp)
				Dim fileVers As FileVersionInfo = FileVersionInfo.GetVersionInfo(strTmp)
				strTmp = "TalnoRio.Exe  " & fileVers.FileVersion & "  -  " & fi.LastWriteTime.ToString
				'die Uhrzeit abschneiden
				Pos = InStrRev(strTmp, " ", -1)
				strTmp = LeftStr(strTmp, Pos - 1)
				'Kommas in der Zahl durch Punkte ersetzen
				Pos = InStr(strTmp, ",")
				Do Until Pos = 0
					Mid$(strTmp, Pos, 1) = "."
					Pos = InStr(strTmp, ",")
				Loop
				ListView1.Items(5).SubItems.Add(strTmp)
				'strTmp     TalnoRio.Exe  7.2.17.97  -  27.09.2019
				Pos = InStr(strTmp, "-")
				' Position 13 is the first space after "TalnoRio.Exe", and Trim drops both. The text
				' up to the first "-" is the version, so the version itself must not contain "-".
				strTmp = Trim(Mid$(strTmp, 13, Pos - 13))
				' alle Leerzeichen entfernen
				Pos = InStr(strTmp, " ")
				Do Until Pos = 0
					strTmp = LeftStr(strTmp, Pos - 1) & Mid$(strTmp, Pos + 1)
					Pos = InStr(strTmp, " ")
				Loop

				Details(2, 2) = DelPunkte(strTmp, 0)
			Else
				ListView1.Items(5).SubItems.Add("nicht installiert")
			End If
		Else
			ListView1.Items(5).SubItems.Add("nicht installiert")
		End If
		ListView1.Items(5).UseItemStyleForSubItems = False
		ListView1.Items(5).SubItems(1).ForeColor = Color.Gray
		Refresh()


		'Installations-Plan aufstellen und CheckListBox1 bestücken
		Dim newDiana As Boolean = False

		'Access Runtime
		If ListView1.Items(3).SubItems(1).Text = "nicht installiert" Then
			' Fixed slots: 0 runtime, 1 Diana environment, 2 Diana, 3 TalnoRio. Items are added
			' already checked.
			IPlan(0) = "Access RunTime-Umgebung 2016 installieren"
			CLB1.Items.Add(IPlan(0), True)
			newDiana = True
		End If

		'Diana Systemumgebung  installieren
		If InStr(Command$, "/ALL", CompareMethod.Text) Then Details(0, 2) = "0"
		If Details(0, 2) < Details(0, 1) Then
			IPlan(1) = "Diana Systemumgebung installieren"
			CLB1.Items.Add(IPlan(1), True)
			If newDiana Then
				IPlan(2) = "Diana 2016 (32bit) installieren"
				CLB1.Items.Add(IPlan(2), True)
			Else
			'Dianaversion ermitteln
				If InStr(ListView1.Items(3).SubItems(1).Text, "Access 2021  (64bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2021 (64bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 2021  (32bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2021 (32bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 2016/2019  (64bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2016 (64bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 2016/2019  (32bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2016 (32bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 2013  (32bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2010 (32bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 2010  (32bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2010 (32bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 365  (64bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2016 (64bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				ElseIf InStr(ListView1.Items(3).SubItems(1).Text, "Access 365  (32bit)", CompareMethod.Text) Then
					IPlan(2) = "Diana 2016 (32bit) installieren"
					CLB1.Items.Add(IPlan(2), True)
				Else
					' Any Access text not listed here ends the process immediately.
					MsgBox("Die ermittelte Access-Version wird nicht unterstützt, bitte wenden Sie sich an den Hersteller!", vbCritical)
					End
				End If
			End If
		End If

		'Update für TalnoRio
		If InStr(Command$, "/ALL", CompareMethod.Text) Then Details(2, 2) = "0"
		If Details(2, 2) < Details(2, 1) Then
			'TalnoRio / Update (ATTENTION: TalnoRio LT = TerraJAGD, TalnoRio Vollversion = TerraJAGD+ or TerraJAGDView)
			strTmp = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\TalnoRio", "Produkt", Nothing))
			' Codes 100 to 102 map to products. For any other value, Form2 asks the user and the
			' choice is read back from Label2.Text. If that is none of the three codes, no TalnoRio
			' step is added.
			Select Case strTmp
				Case "100"
					IPlan(3) = "TerraJAGD installieren"
					CLB1.Items.Add(IPlan(3), True)
				Case "101"
					IPlan(3) = "TerraJAGDView+ installieren"
					CLB1.Items.Add(IPlan(3), True)
				Case "102"
					IPlan(3) = "TerraJAGDView installieren"
					CLB1.Items.Add(IPlan(3), True)
				Case Else
					Visible = False
					'Produkt abfragen
					Form2.ShowDialog()
					Visible = True
					Select Case Label2.Text
						Case "100"
							IPlan(3) = "TerraJAGD installieren"
							CLB1.Items.Add(IPlan(3), True)
						Case "101"
							IPlan(3) = "TerraJAGDView+ installieren"
							CLB1.Items.Add(IPlan(3), True)
						Case "102"
							IPlan(3) = "TerraJAGDView installieren"
							CLB1.Items.Add(IPlan(3), True)
					End Select
			End Select
		End If

		'Cursor als Normal darstellen
		Cursor.Current = Cursors.Default

		' An empty plan closes the application.
		If CLB1.Items.Count = 0 Then
			MsgBox("Kein Handlungsbedarf, alle Komponenten sind aktuell.", vbInformation)
			Application.Exit()
		End If

	End Sub
End Class
