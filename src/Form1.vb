' Loads snippet text from a file next to the executable and lists each block whose line starts
' with "TBS:" by the name after that prefix. Pressing Enter copies the chosen block's body to the
' clipboard and switches back to the previous window with Alt+Tab. A timer tick then pastes with
' Ctrl+V and exits. The load and key handlers share the line array and its count through fields.
' If the file is missing, a usage message is shown and the form closes.
Imports System.Runtime.InteropServices

Public Class Form1
    'Systemton
    Private Declare Function PlaySound Lib "WinMM.dll" Alias "PlaySoundA" (ByVal WaveFilename As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer
    Private Clip As String = Nothing
    Private Datei As String = "easyTBS.txt"
    Private DatIn As Integer = 0
    Private Existiert As Boolean
    Private i As Integer = 0
    Private MaxZeilen As Integer = 0
    Private Psnd As Integer = 0
    Private Pfad As String = Application.StartupPath
    Private SndDatei As String = ""
    Private Titel As String = "Bedienungsanleitung für EasyTBS"
    ''' <summary>
    ''' Holds the file lines, leaving one slot for the closing marker; grown for longer files.
    ''' </summary>
    Private txt(32000) As String
    Private Zeile As String = Nothing

    Private Property AcceptButtonvbOKOnly As Boolean

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adds the separator so the joined path stays valid whether or not the startup path
        ' already ends with one.
        If Not Pfad.EndsWith("\") Then Pfad = Pfad & "\"
        Datei = Pfad & Datei
        ' Dir returns an empty string when no file matches, which selects the help-message branch.
        If Dir(Datei) <> "" Then
            DatIn = FreeFile()
            FileOpen(DatIn, Datei, OpenMode.Input)
            While Not EOF(DatIn)
                ' Doubles the array before it fills, keeping a free slot for the closing marker;
                ' for example, at i = 32000 the upper bound grows to 64000.
                If i = UBound(txt) Then ReDim Preserve txt(i * 2)
                txt(i) = LineInput(DatIn)
                ' Mid from position 5 drops the four-character prefix, so "TBS:Gruss" is listed as
                ' "Gruss".
                If txt(i).StartsWith("TBS:") Then ListBox1.Items.Add(Mid(txt(i), 5))
                i = i + 1
            End While
            ' The closing marker ends the copy loop for the last block, which has no following
            ' header.
            txt(i) = "TBS:"
            MaxZeilen = i
            If ListBox1.Items.Count > 0 Then ListBox1.SetSelected(0, True)
            FileClose(DatIn)
        Else
            Zeile = "Die Datei " & Datei & " Existiert nicht!" & vbCrLf
            Zeile = Zeile & "Sie muss zuerst erstellt werden! Ihr Aufbau ist einfach:" & vbCrLf
            Zeile = Zeile & "Ein Textbaustein (TBS) beginnt mit den Großbuchstaben TBS und einem Doppelpunkt!" & vbCrLf
            Zeile = Zeile & "Dahinter der Name, den Sie für den Baustein vergeben wollen." & vbCrLf
            Zeile = Zeile & "Nun schreiben Sie auf den Folgezeilen den TBS. Leerzeilen sind erlaubt." & vbCrLf
            Zeile = Zeile & "Den nächsten TBS beginnen Sie wieder auf einer neuen Zeile." & vbCrLf
            Zeile = Zeile & "Wo der TBS eingefügt wird ist egal, weil die vergebenen Namen ohnehin" & vbCrLf
            Zeile = Zeile & "beim Programmstart alphabetisch in einem Listenfeld angezeigt werden." & vbCrLf
            Zeile = Zeile & "Diese EasyTBS-Datei muss mit einem Standardeditor erstellt werden" & vbCrLf
            Zeile = Zeile & "und muss im selben Ordner wie EasyTBS.Exe vorhanden sein." & vbCrLf
            Zeile = Zeile & "Bedienung:" & vbCrLf
            Zeile = Zeile & "Starten Sie EasyTBS via Hotkey und wählen den benötigten TBS mit Enter." & vbCrLf
            Zeile = Zeile & "EasyTBS wird beendet, Sie kehren in Ihre Anwendung zurück und finden " & vbCrLf
            Zeile = Zeile & "dort sofort den gewählten TBS in Ihrer Anwendung wieder!" & vbCrLf
            Zeile = Zeile & "ESCAPE beendet EasyTBS, aber ohne Ihre Auswahl!"
            MessageBox.Show(Zeile, Titel)
            Close()
        End If
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        Dim Gefunden As Integer = 0
        Dim j As Integer = 0
        Dim p As Integer = 0
        Select Case e.KeyChar
            Case Chr(13) 'Enter
                p = ListBox1.SelectedIndex
                ' With no selection, Enter does nothing.
                If p < 0 Then Exit Select
                Zeile = "TBS:" & ListBox1.Items(p)
                Clipboard.Clear()
                ' Gefunden is set only after the matching header, so copying starts on the next
                ' line and stops at the next header or the closing marker. With duplicate names,
                ' only the first block is copied.
                For j = 0 To MaxZeilen
                    If Gefunden <> 0 Then
                        If txt(j).StartsWith("TBS:") Then Exit For
                        ' Each line is preceded by a line break, so the copied text begins with an
                        ' empty line.
                        Clip = Clip & vbCrLf & txt(j)
                    End If
                    If txt(j) = Zeile Then Gefunden = 1
                Next j
                If Clip <> "" Then Clipboard.SetText(Clip)
                ' Alt+Tab returns focus to the prior window; the paste waits for the timer so the
                ' switch can finish first.
                SendKeys.Send("%{TAB}")
                Timer1.Enabled = True
            Case Chr(27) 'Escape
                Close()
            Case Chr(32) 'Leertaste
        End Select
    End Sub
    Public Function PlayWave(ByVal WaveFileName As String) As Boolean
        ' Check if sound file exists
        If Dir(WaveFileName, FileAttribute.Hidden) = vbNullString Then Return False
        ' A nonzero API result converts to True.
        Return PlaySound(WaveFileName, 0, 3)
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the paste and exit run once.
        Timer1.Enabled = False
        SendKeys.SendWait("^v")
        Application.Exit()

    End Sub
End Class
