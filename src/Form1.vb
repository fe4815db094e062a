Public Class Form1
    Private Counter As Integer = 0
    Private Dtn As Long = 0
    Private DtnStr As String = ""
    Private eingabe As String = ""
    Private Hilfe As String = ""
    Private i As Single = 0
    Private j As Integer = 0
    Private IniDatei As String = ""
    Private Links As Integer = 0
    Private lz As String = " "
    Private Modul(4) As String
    Private Lauschdatei As String = ""
    Private PCVorgabe As String = ""
    Private pp As String = ""
    Private Spielen As Integer = 0
    Private SPrompt As String = ""
    Private Stufe As Integer = 3
    Private Stufe0 As Integer = 3
    Private Tempo As Integer = 8
    Private Tempo0 As Integer = 8
    Private Tmp As String = ""
    Private ton(4) As String
    Private TonSignal As Integer = 1
    Private UserString As String = ""
    Private Üben As Integer = 0
    Private x As Integer = 0
    Private Const Zufallskette As String = "21132412343241132433221434423432142311324422311123412342232132412113224333223142324344342414121314434241413121424344342413323132241221132242313243213234231324222313132423332124132413222432231312424432112342431323231131323141312133242332313244334231324434231324432143322142314242332331213144342431321342233124231322434231324434231242313243421231324312423132432313242334231322311324432313243232314243231324222322313243423132314123443211234123423231322313243442312213232443423112132423223124232313244342"
    Private Const SModusC As String = "  Spielmodus"
    Private Const üModusC As String = "  Übungsmodus"

    Private Sub CmdEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEnde.Click
        Application.Exit()
    End Sub

    Private Sub CmdSpielen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSpielen.Click
        'Eine zufällige Voreinstellung wird nach Stufe ausgewählt und in der Variablen 'PCVorgabe' gespeichert.
        PCVorgabe = ""      'zunächst PCVorgabe löschen
        Dim Zeit As Single = DateAndTime.Timer * 100
        Zeit = Fix(Zeit)
        ' Timer counts seconds since midnight. It is taken in hundredths, truncated and reduced
        ' Mod 480, which gives 0 to 479. For example, 3725.4567 s becomes 372545, Mod 480 is 65,
        ' so Start is 66.
        Dim Start As Integer = Zeit Mod 480
        Start = Start + 1 'Nur Werte von 1 bis 480 möglich.
        ' Substring is zero-based and Stufe is at most 16, so characters up to position 496 are
        ' read. Every character serves as an index into Modul and ton and must be a digit from 1
        ' to 4.
        PCVorgabe = Zufallskette.Substring(Start, Stufe)
        Spielen = 1     'Spielen aufzeichnen.
        CmdAus()        'Alle Buttons am Anfang deaktivieren.
        CmdVerlassen.Visible = True
        CmdVerlassen.Text = "Abbrechen"
        LblTxt.Text = Modul(0) & SModusC
        LblTxt.Visible = True
        ' Each tone takes two ticks, so Tempo 1 gives 200 ms per tick and Tempo 8 gives 1600 ms.
        Timer1.Interval = Tempo * 200   'Timervoreinstellung, um Töne nach Tempo abspielen zu können.
        Timer1.Enabled = True
        Counter = 0
        i = 0
        LblTxt.Focus()  'Textbox mit Fokus für KeyDown
    End Sub

    Private Sub CmdStufe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdStufe.Click
        'Die Spielstufen mit einer InputBox festlegen und in der init Datei abspeichern.
        CmdAus()
        SPrompt = "Legen Sie die Spielstufe fest. 1 bis 16" & vbCrLf & "Aktuelle Stufe:" & Stufe
        Stufe0 = Stufe 'Backup-Variable verwenden
        eingabe = InputBox(SPrompt, "Spielstufe festlegen", Stufe)
        ' Val returns 0 for empty input, as from a cancelled InputBox, or for text, which the
        ' range check then rejects. Fractions are rounded on assignment, so 2.6 becomes 3.
        Stufe = Val(eingabe)
        If Stufe < 1 Or Stufe > 16 Then
            MsgBox("Als Spielstufen dürfen nur Zahlen " & vbCrLf & "zwischen 1 und 16 eingegeben werden.")
            Stufe = Stufe0
            CMDAn()
            Exit Sub
        End If
        SchreibeIni()
        CMDAn()
    End Sub

    Private Sub CmdTempo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTempo.Click
        CmdAus()
        SPrompt = "Legen Sie das Tempo fest, mit dem die Töne " & vbCrLf & "vorgespielt werden sollen. " & vbCrLf & "Von 1 (sehr schnell) bis 8 (sehr langsam)" & vbCrLf & "Aktuelle Einstellung ist Tempo: " & Tempo
        Tempo0 = Tempo 'Backup-Variable verwenden
        eingabe = InputBox(SPrompt, "Tempo festlegen", Tempo)
        ' Parsed like Stufe; the accepted range 1 to 8 gives a tick interval of 200 to 1600 ms.
        Tempo = Val(eingabe)    'Eingabe in Geschwindigkeit umwandeln
        If Tempo < 1 Or Tempo > 8 Then
            MsgBox("Als Tempo dürfen nur Zahlen zwischen " & vbCrLf & "1 für schnell und 8 für langsam eingegeben werden.")
            Tempo = Tempo0  'Eingabe war falsch, Tempo wieder auf ursprünglichen Wert setzen
            CMDAn()
            Exit Sub
        End If
        SchreibeIni()
        CMDAn()
    End Sub

    Private Sub CmdTonsignal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdTonsignal.Click
        ' The Integer counts as True when non-zero. The button text names what the next click will
        ' do.
        If TonSignal Then
            TonSignal = 0
            CmdTonsignal.Text = "T&on an"
        Else
            TonSignal = 1
            CmdTonsignal.Text = "T&on aus"
        End If
        SchreibeIni()
    End Sub

    Private Sub cmdÜben_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdÜben.Click
        Üben = 1  'Übungsmodus
        CmdAus()  'Alle Buttons deaktivieren
        CmdVerlassen.Text = "Abbrechen"
        CmdVerlassen.Visible = True
        LblTxt.Text = ":%  %  %  %:" & üModusC
        LblTxt.Visible = True
        LblTxt.Focus()  'Damit die Textbox für KeyDown Fokus hat.
        Timer1.Interval = 6000   'Verzögerung bis die angeklickten Tasten wieder aufleuchten.
        Timer1.Enabled = True
    End Sub

    Private Sub CmdVerlassen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdVerlassen.Click
        Üben = 0
        Spielen = 0
        Timer1.Enabled = False  'Timer deaktivieren
        ' CmdAus first hides CmdVerlassen and LblTxt, which CMDAn leaves hidden.
        CmdAus()
        CMDAn()
    End Sub

    Private Sub LblTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LblTxt.KeyDown

        If Üben = 1 Then
            Select Case e.KeyCode
                Case Keys.Escape    'Verlassen des Üben-Modus
                    CmdVerlassen.PerformClick()
                ' Each colour has one key per hand (A/J, S/K, D/L, F/tilde key), standing for the
                ' digits 1 to 4 of PCVorgabe.
                Case Keys.A, Keys.J 'Rot
                    e.SuppressKeyPress = True
                    Lauschdatei = ton(1)
                    tonAusgabe()
                    LblTxt.Text = Modul(1) & üModusC
                    Timer1.Enabled = True
                Case Keys.K, Keys.S 'Gelb
                    e.SuppressKeyPress = True
                    Lauschdatei = ton(2)
                    tonAusgabe()
                    LblTxt.Text = Modul(2) & üModusC
                    Timer1.Enabled = True
                Case Keys.D, Keys.L 'Grün
                    e.SuppressKeyPress = True
                    Lauschdatei = ton(3)
                    tonAusgabe()
                    LblTxt.Text = Modul(3) & üModusC
                    Timer1.Enabled = True
                Case Keys.F, Keys.Oemtilde  'Blau (°), Kodierung wegen {} falsch
                    e.SuppressKeyPress = True
                    Lauschdatei = ton(4)
                    tonAusgabe()
                    LblTxt.Text = Modul(4) & üModusC
                    Timer1.Enabled = True
                Case Else   'Deaktivieren anderer Keys
                    e.SuppressKeyPress = True
            End Select
        End If

        If Spielen = 1 Then
            ' Colour keys count only in the repeat phase, not while the sequence plays or after the
            ' game is won or lost.
            If e.KeyCode <> Keys.Escape And CmdVerlassen.Text <> "Bitte nachspielen" Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Escape    'vorzeitiges Verlassen des Spiels
                    CmdVerlassen.PerformClick()
                    Exit Sub
                Case Keys.A, Keys.J 'Rot
                    e.SuppressKeyPress = True 'um zu verhindern, dass andere Events ausgelöst werden
                    ' Counter is raised before the lookup because Mid is one-based, so the first
                    ' key is compared with the first digit.
                    Counter = Counter + 1
                    If Mid(PCVorgabe, Counter, 1) = "1" Then 'Benutzervorgabe ist richtig!
                        Lauschdatei = ton(1)
                        tonAusgabe()
                        LblTxt.Text = Modul(1) & SModusC
                        GewonnenFrage()
                        Exit Sub
                    End If
                Case Keys.K, Keys.S 'Gelb
                    e.SuppressKeyPress = True
                    Counter = Counter + 1
                    If Mid(PCVorgabe, Counter, 1) = "2" Then 'Benutzervorgabe ist richtig!
                        Lauschdatei = ton(2)
                        tonAusgabe()
                        LblTxt.Text = Modul(2) & SModusC
                        GewonnenFrage()
                        Exit Sub
                    End If
                Case Keys.D, Keys.L 'Grün
                    e.SuppressKeyPress = True
                    Counter = Counter + 1
                    If Mid(PCVorgabe, Counter, 1) = "3" Then 'Benutzervorgabe ist richtig!
                        Lauschdatei = ton(3)
                        tonAusgabe()
                        LblTxt.Text = Modul(3) & SModusC
                        GewonnenFrage()
                        Exit Sub
                    End If
                Case Keys.F, Keys.Oemtilde  'Blau (°), Kodierung wegen {} falsch
                    e.SuppressKeyPress = True
                    Counter = Counter + 1
                    If Mid(PCVorgabe, Counter, 1) = "4" Then 'Benutzervorgabe ist richtig!
                        Lauschdatei = ton(4)
                        tonAusgabe()
                        LblTxt.Text = Modul(4) & SModusC
                        GewonnenFrage()
                        Exit Sub
                    End If
            End Select
            ' In the repeat phase, reached by every key other than Escape that does not match the
            ' next digit, including keys with no colour.
            e.SuppressKeyPress = True
            Timer1.Enabled = False
            CmdVerlassen.Text = "Abbrechen"
            LblTxt.Text = "::::::::::::  Leider verloren"
            Lauschdatei = pp & "verloren.wav"
            tonAusgabe()
        End If
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Beim Laden die Sounddateien und die init-Datei erstellen und den Originalzustand wiederherstellen.
        'Erst alle Lautsprecher Modul(0).... erstellen.
        Modul(0) = ":          :"
        Modul(1) = ":%         :"
        Modul(2) = ":   %      :"
        Modul(3) = ":      %   :"
        Modul(4) = ":         %:"
        pp = Application.StartupPath
        If pp = "C:\VS19\sensory\bin\x64\Debug" Then pp = "c:\sensory"
        ' File names below are appended directly to pp, so it must end with a backslash.
        If Not pp.EndsWith("\") Then pp &= "\"
        'Hilfedatei laden
        Hilfe = pp & "sensory.hlp"
        TxtHilfe.Text = My.Computer.FileSystem.ReadAllText(Hilfe)
        'init-Datei wird erstellt
        IniDatei = pp & "sensory.ini"
        'Sound-Dateien festlegen
        ton(1) = pp & "rot.wav"
        ton(2) = pp & "gelb.wav"
        ton(3) = pp & "grün.wav"
        ton(4) = pp & "blau.wav"
        ' Writes the defaults when the file is missing; the next pass finds it and leaves the
        ' loop.
        Do
            If My.Computer.FileSystem.FileExists(IniDatei) Then Exit Do
            Stufe = 3
            Tempo = 8
            TonSignal = 1
            Links = 0
            SchreibeIni()
        Loop
        'init-Datei laden
        Tmp = My.Computer.FileSystem.ReadAllText(IniDatei)
        ' The file holds Stufe, Tempo, TonSignal and Links separated by single spaces, e.g. "3 8 1
        ' 0". Fewer than four fields make the indexing below throw.
        Dim temp As Array = Tmp.Split(" "c)
        Stufe = Val(temp(0))
        ' Text that is not a number reads as 0 and is raised to 1 here; only lower bounds are
        ' applied when loading.
        If Stufe < 1 Then Stufe = 1
        Tempo = Val(temp(1))
        If Tempo <= 0 Then Tempo = 1
        TonSignal = Val(temp(2))
        Links = Val(temp(3))
        If TonSignal = 1 Then  'Tonsignal wieder aktivieren und Text anpassen
            CmdTonsignal.Text = "T&on aus"
        Else
            CmdTonsignal.Text = "T&on an"
        End If
        Lauschdatei = pp & "gewonnen.wav"   'ist irgendein Sound, damit play als erstes false ist
        tonAusgabe()
        'Hilfetext anzeigen
        TxtHilfe.SelectionStart = 0     'Die Textbox wird im Vorn angezeigt.
        TxtHilfe.Focus()
    End Sub

    Private Sub tonAusgabe()
        'Ausgabe einer Wave-Datei
        If TonSignal = 0 Then Exit Sub
        Try
            ' Background playing returns at once, so a new tone cuts off one still playing.
            My.Computer.Audio.Play(Lauschdatei, AudioPlayMode.Background)
        Catch
            My.Computer.Audio.Stop()        'Stören Laufzeitfehler nicht mehr.
        End Try
    End Sub

    Private Sub CmdAus()
        CmdEnde.Visible = False
        CmdSpielen.Visible = False
        CmdStufe.Visible = False
        CmdTempo.Visible = False
        CmdTonsignal.Visible = False
        cmdÜben.Visible = False
        CmdVerlassen.Visible = False
        LblTxt.Visible = False
        TxtHilfe.Visible = False
    End Sub

    Private Sub CMDAn()
        TxtHilfe.Visible = True
        CmdEnde.Visible = True
        CmdSpielen.Visible = True
        CmdStufe.Visible = True
        CmdTempo.Visible = True
        CmdTonsignal.Visible = True
        cmdÜben.Visible = True
        CmdSpielen.Focus()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' In practice mode the tick clears the lit speaker and stops the timer; a colour key starts
        ' it again.
        If Üben = 1 Then  'Übungsmodus, Lautsprecher angeklickt, alle deaktivieren
            LblTxt.Text = Modul(0) & üModusC
            LblTxt.Focus()
            Timer1.Enabled = False
        End If
        ' The button text doubles as the flag for the repeat phase. Changing this text or the one
        ' set below stops the tick and LblTxt_KeyDown from recognising that phase.
        If CmdVerlassen.Text = "Bitte nachspielen" Then
            LblTxt.Text = Modul(0) & SModusC
            LblTxt.Focus()
            Exit Sub
        End If
        If Spielen = 1 Then
            Counter = Counter + 1   '1, 2, 3 ...Stufe. 
            ' / divides exactly and \ drops the remainder, so both agree only for an even Counter.
            ' Tones fall on ticks 2, 4, 6 ... and odd ticks stay silent, e.g. Stufe 3 ends after
            ' tick 6.
            If Counter / 2 = Counter \ 2 Then      'Counter gerade, Modul mit Ton ausgeben.
                i = i + 1
                j = Val(Mid(PCVorgabe, i, 1))    'j = 4, 2, 2, 3...
                LblTxt.Text = Modul(j) & SModusC
                LblTxt.Visible = True
                LblTxt.Focus()
                Lauschdatei = ton(j)
                tonAusgabe()
            Else     'Counter ungerade, Stille für die rhythmische Gliederung.
                LblTxt.Text = Modul(0) & SModusC
            End If
            If i >= Stufe Then  'Ende der Vorgaben, nachspielen lassen
                CmdVerlassen.Text = "Bitte nachspielen"
                Counter = 0
                ' From here on the tick only redraws the empty speakers and refocuses LblTxt.
                ' Counter is reset so that KeyDown can reuse it as the number of keys pressed.
                Timer1.Interval = 200   'Nur zur Sicherheit, damit Buttons nicht in derselben sec aktiviert und deaktiviert werden.
            End If
        End If
    End Sub

    Private Sub GewonnenFrage()
        ' Called only after a correct key, so Counter equal to Stufe means the whole sequence was
        ' repeated.
        If Counter = Stufe Then
            Timer1.Enabled = False
            CmdVerlassen.Text = "Abbrechen"
            LblTxt.Text = ":%%%%%%%%%%:  Gewonnen"
            Lauschdatei = pp & "gewonnen.wav"
            tonAusgabe()
        End If
    End Sub

    Private Sub SchreibeIni()
        ' Overwrites the whole file. lz must stay a single space because loading splits on " ".
        My.Computer.FileSystem.WriteAllText(IniDatei, Stufe.ToString & lz & Tempo.ToString & lz & TonSignal.ToString & lz & Links.ToString, False)
    End Sub

End Class
