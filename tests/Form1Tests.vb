' Each test shows a Form1 as the program does and works it through its own buttons, key handler
' and timer. sensory.ini and the data files lie beside the test's exe, its Application.StartupPath.
Public Class Form1Tests
    ''' <summary>
    ''' Each test writes or reads this file beside the test exe, and Form1 reads and saves its four
    ''' space-separated values here (defaults "3 8 1 0").
    ''' </summary>
    Private Shared ReadOnly IniDatei As String = IO.Path.Combine(Application.StartupPath, "sensory.ini")
    ''' <summary>
    ''' Ordered to match Lautsprecher by index, so Vorspielen turns the position of a lit speaker
    ''' into the key to press.
    ''' </summary>
    Private Shared ReadOnly Tasten As Keys() = {Keys.A, Keys.S, Keys.D, Keys.F}
    ''' <summary>
    ''' Each string marks one of the four speaker positions with '%'; Vorspielen and the tests
    ''' compare LblTxt.Text against these.
    ''' </summary>
    Private Shared ReadOnly Lautsprecher As String() = {":%         :", ":   %      :", ":      %   :", ":         %:"}

    ' Writes sensory.ini (Nothing: none), shows a Form1 with its own message loop and, once
    ' Form1_Shown has run, takes the steps; then closes the form unless the steps did.
    Private Shared Sub Starte(ini As String, schritte As Action(Of Form1))
        ' Deleting makes Form1 start without the file; File.Delete does not throw when the file is
        ' already absent.
        If ini Is Nothing Then IO.File.Delete(IniDatei) Else IO.File.WriteAllText(IniDatei, ini)
        Dim fehler As Exception = Nothing
        ' Form1 gets its own STA thread and message loop, because WinForms controls need STA and
        ' Application.Run blocks until the form closes.
        Dim thread As New Threading.Thread(
            Sub()
                Try
                    Dim f As New Form1()
                    ' The handler is added before Application.Run, and BeginInvoke queues the
                    ' steps on the form's loop so they start only after the Shown event has been
                    ' fully handled.
                    AddHandler f.Shown, Sub() f.BeginInvoke(
                        Sub()
                            Try
                                schritte(f)
                            Catch ex As Exception
                                ' An exception on this thread would not fail the test by itself,
                                ' so it is stored and rethrown after Join.
                                fehler = ex
                            End Try
                            ' The steps may already have closed the form (CmdEnde), so Close is
                            ' called only on an undisposed form; closing ends Application.Run and
                            ' the thread.
                            If Not f.IsDisposed Then f.Close()
                        End Sub)
                    Application.Run(f)
                Catch ex As Exception
                    fehler = ex
                End Try
            End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        ' A form that never closes fails after 60 s instead of blocking the test run.
        Assert.True(thread.Join(60000), "Form1 did not close")
        ' Rethrowing through ExceptionDispatchInfo keeps the stack trace from the form's thread.
        If fehler IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fehler).Throw()
    End Sub

    Private Shared Function Feld(f As Form1, name As String) As Object
        ' Reads a private instance field by name and returns it boxed; a misspelled name makes
        ' GetField return Nothing and the call throw.
        Return GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Sub Taste(f As Form1, taste As Keys)
        ' Raises LblTxt's KeyDown directly, as if the label had focus, without real keyboard
        ' input.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.LblTxt, {New KeyEventArgs(taste)})
    End Sub

    Private Shared Sub Tick(f As Form1)
        ' Raises Timer1's Tick synchronously, so a test steps the sequence itself instead of
        ' waiting for the interval.
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Timer1, {EventArgs.Empty})
    End Sub

    ' Clicks the button and answers the InputBox that it opens with the given text; a message box
    ' is closed and counted.
    Private Shared Function Antworte(knopf As Button, antwort As String) As Integer
        Dim meldungen As Integer = 0
        ' This timer ticks on the form's thread, whose message loop keeps running inside any modal
        ' dialog the click opens, so the handler can reach that dialog.
        Using uhr As New Timer With {.Interval = 100}
            AddHandler uhr.Tick,
                Sub()
                    ' A copy is iterated because closing a dialog changes OpenForms.
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If TypeOf dialog Is Form1 Then Continue For
                        ' A form with no TextBox is counted as a message; one with a TextBox
                        ' receives the answer and is confirmed.
                        Dim eingabe As TextBox = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                        If eingabe Is Nothing Then
                            meldungen += 1
                            dialog.Close()
                        Else
                            eingabe.Text = antwort
                            dialog.AcceptButton.PerformClick()
                        End If
                    Next
                End Sub
            uhr.Start()
            ' PerformClick returns only after the dialogs opened by the click have been closed, so
            ' the count is complete when the timer is disposed.
            knopf.PerformClick()
        End Using
        Return meldungen
    End Function

    ' Lets the timer play the sequence and returns the keys of the speakers that it lit.
    Private Shared Function Vorspielen(f As Form1) As List(Of Keys)
        Dim gezeigt As New List(Of Keys)
        For n As Integer = 1 To 40
            ' This button text marks the end of playback; it is checked before every tick, with at
            ' most 40 ticks allowed.
            If f.CmdVerlassen.Text = "Bitte nachspielen" Then Return gezeigt
            Tick(f)
            ' With the mode suffix removed, ":   %      :  Spielmodus" matches index 1 and records
            ' Keys.S; a label that matches no entry gives -1 and is skipped.
            Dim nummer As Integer = Array.IndexOf(Lautsprecher, f.LblTxt.Text.Replace("  Spielmodus", ""))
            If nummer >= 0 Then gezeigt.Add(Tasten(nummer))
        Next
        Throw New Xunit.Sdk.XunitException("the sequence did not end")
    End Function

    <Fact>
    Public Sub Start_zeigt_die_Hilfe_und_schreibt_und_liest_sensory_ini()
        Starte(Nothing, Sub(f) Assert.Contains("Tonsignal", f.TxtHilfe.Text))
        ' Form1 saved the defaults it used when the file was missing.
        Assert.Equal("3 8 1 0", IO.File.ReadAllText(IniDatei))
        Starte("5 2 0 0",
            Sub(f)
                Assert.Equal(5, Feld(f, "Stufe"))
                Assert.Equal(2, Feld(f, "Tempo"))
                ' A third value of 0 leaves the sound off, so the button offers "T&on an".
                Assert.Equal("T&on an", f.CmdTonsignal.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Üben_lässt_jede_Farbe_leuchten_und_klingen()
        Starte("3 8 1 0",
            Sub(f)
                f.cmdÜben.PerformClick()
                ' Each case is a key, the index of the speaker it should light, and the wav file
                ' name it should select.
                Dim fälle = {(Keys.J, 0, "rot.wav"), (Keys.S, 1, "gelb.wav"), (Keys.L, 2, "grün.wav"), (Keys.Oemtilde, 3, "blau.wav")}
                For Each fall In fälle
                    Taste(f, fall.Item1)
                    Assert.Equal(Lautsprecher(fall.Item2) & "  Übungsmodus", f.LblTxt.Text)
                    Assert.EndsWith(fall.Item3, CStr(Feld(f, "Lauschdatei")))
                Next
                Taste(f, Keys.Escape)
                Assert.True(f.cmdÜben.Visible)
                Assert.False(f.LblTxt.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Spielen_zeigt_die_Folge_und_wertet_das_Nachspielen()
        ' Stufe 3 gives a three-note sequence; Tempo 1 keeps it short.
        Starte("3 1 1 0",
            Sub(f)
                f.CmdSpielen.PerformClick()
                Dim folge As List(Of Keys) = Vorspielen(f)
                Assert.Equal(3, folge.Count)
                folge.ForEach(Sub(k) Taste(f, k))
                ' The "Gewonnen" label is checked only after one more key, A, following the
                ' replayed sequence.
                Taste(f, Keys.A)
                Assert.Equal(":%%%%%%%%%%:  Gewonnen", f.LblTxt.Text)
                f.CmdVerlassen.PerformClick()
                f.CmdSpielen.PerformClick()
                folge = Vorspielen(f)
                ' The first key is chosen to differ from the first note, so this round must be
                ' lost.
                Taste(f, Tasten.First(Function(k) k <> folge(0)))
                folge.Skip(1).ToList().ForEach(Sub(k) Taste(f, k))
                Assert.Equal("::::::::::::  Leider verloren", f.LblTxt.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Stufe_behält_eine_gültige_Antwort()
        Starte(Nothing,
            Sub(f)
                Assert.Equal(0, Antworte(f.CmdStufe, "7"))
                Assert.Equal(7, Feld(f, "Stufe"))
            End Sub)
        Assert.Equal("7 8 1 0", IO.File.ReadAllText(IniDatei))
    End Sub

    <Fact>
    Public Sub Tempo_behält_eine_gültige_Antwort_und_stellt_den_Timer()
        Starte(Nothing,
            Sub(f)
                Assert.Equal(0, Antworte(f.CmdTempo, "2"))
                Assert.Equal("3 2 1 0", IO.File.ReadAllText(IniDatei))
                f.CmdSpielen.PerformClick()
                ' Tempo 2 gives Timer1 an interval of 400 ms once play starts.
                Assert.Equal(400, f.Timer1.Interval)
            End Sub)
    End Sub

    <Fact>
    Public Sub Tonsignal_schaltet_um_und_speichert()
        Starte(Nothing,
            Sub(f)
                f.CmdTonsignal.PerformClick()
                Assert.Equal("T&on an", f.CmdTonsignal.Text)
                Assert.Equal("3 8 0 0", IO.File.ReadAllText(IniDatei))
                f.CmdTonsignal.PerformClick()
                Assert.Equal("T&on aus", f.CmdTonsignal.Text)
                Assert.Equal("3 8 1 0", IO.File.ReadAllText(IniDatei))
            End Sub)
    End Sub

    <Fact>
    Public Sub Ende_schließt_das_Programm()
        Starte(Nothing,
            Sub(f)
                f.CmdEnde.PerformClick()
                ' Ende closes Form1, so no forms remain open, and Starte skips its own Close.
                Assert.Empty(Application.OpenForms)
            End Sub)
    End Sub

    <Fact>
    Public Sub Falsche_Antworten_zeigen_die_Meldung_und_behalten_den_Wert()
        Starte(Nothing,
            Sub(f)
                ' 17 is rejected with one message, and Stufe keeps 3.
                Assert.Equal(1, Antworte(f.CmdStufe, "17"))
                Assert.Equal(3, Feld(f, "Stufe"))
                Assert.Equal(1, Antworte(f.CmdTempo, "schnell"))
                Assert.Equal(8, Feld(f, "Tempo"))
            End Sub)
        Assert.Equal("3 8 1 0", IO.File.ReadAllText(IniDatei))
    End Sub

    <Fact>
    Public Sub Zu_kleine_Werte_in_sensory_ini_werden_auf_1_gehoben()
        ' Stufe 0 and Tempo -2 are both raised to 1 on load.
        Starte("0 -2 1 0",
            Sub(f)
                Assert.Equal(1, Feld(f, "Stufe"))
                Assert.Equal(1, Feld(f, "Tempo"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Eine_Taste_ohne_Farbe_tut_nichts_beim_Üben_und_verliert_beim_Spielen()
        Starte("3 1 1 0",
            Sub(f)
                f.cmdÜben.PerformClick()
                Taste(f, Keys.X)
                ' In practice mode an unmapped key leaves all four speakers shown.
                Assert.Equal(":%  %  %  %:  Übungsmodus", f.LblTxt.Text)
                Taste(f, Keys.Escape)
                f.CmdSpielen.PerformClick()
                Vorspielen(f)
                Taste(f, Keys.X)
                ' In play mode the same key counts as a wrong answer.
                Assert.Equal("::::::::::::  Leider verloren", f.LblTxt.Text)
            End Sub)
    End Sub
End Class
