Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Drives Form1 as the start does: the program's assembly is loaded from its output folder by a
''' path ending ".\FMAvtoFMAvto.exe" and the form is shown. The port is read through the inpout32
''' stand-in's log, USB through the devcon stand-in's log.
''' </summary>
Public Class FormTests
    ''' <summary>
    ''' Resolved from the test assembly's location to the program's output folder; config.xml,
    ''' port.log, devcon.log and TDA7330.txt are all read and written there.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(New Uri(GetType(FormTests).Assembly.CodeBase).LocalPath), "../../../../src/bin/Debug/net48"))
    ''' <summary>
    ''' Writes parses this file as one "port value" pair per line.
    ''' </summary>
    Private Shared ReadOnly PortLog As String = Path.Combine(Folder, "port.log")
    ''' <summary>
    ''' Loaded once for the whole class, so every Start builds Form1 from the same loaded assembly.
    ''' </summary>
    Private Shared ReadOnly Program As Assembly = Assembly.LoadFrom(Folder & "/.\FMAvtoFMAvto.exe")

    Shared Sub New()
        ' Set in the shared constructor, before any test creates a form, so the port writes of
        ' every test land in PortLog.
        Environment.SetEnvironmentVariable("INPOUT32_LOG", PortLog)
    End Sub

    ''' <summary>
    ''' KeepConfig is True so the unclosed root element is still there when the form starts; the
    ''' form is expected to rewrite the file with defaults and show them in the fields.
    ''' </summary>
    <Fact> Public Sub StartReplacesMalformedConfigWithDefaults()
        File.WriteAllText(Path.Combine(Folder, "config.xml"), "<APPCONFIG>")
        Using Setup As Form = Start(True)
            Dim Config As String = File.ReadAllText(Path.Combine(Folder, "config.xml"))
            Assert.Contains("<ADJUST>10700</ADJUST>", Config)
            Assert.Contains("<LPT>888</LPT>", Config)
            Assert.Equal("100", Ctl(Setup, "StepNet").Text)
            Assert.Equal("LPT1", Ctl(Setup, "LPT").Text)
            Assert.Equal("D0", Ctl(Setup, "LPT_CE").Text)
            Assert.Equal("D1", Ctl(Setup, "LPT_DATA").Text)
            Assert.Equal("D2", Ctl(Setup, "LPT_CL").Text)
            Assert.Equal("Нет", Ctl(Setup, "LPT_POWER").Text)
            Assert.StartsWith("enable USB", LastUsbLine())
        End Using
    End Sub

    ''' <summary>
    ''' The first form saves the fields through the XML button; the second start, which keeps the
    ''' file, must show them again.
    ''' </summary>
    <Fact> Public Sub XmlSavesTheFieldsForTheNextStartAndRefusesAnEmptyAdjust()
        Dim ConfigFile As String = Path.Combine(Folder, "config.xml")
        Using Setup As Form = Start()
            Ctl(Setup, "Adjust").Text = "10650"
            Ctl(Setup, "StepNet").SelectedIndex = 5
            Ctl(Setup, "LPT").SelectedIndex = 1
            Ctl(Setup, "SoundMixer").SelectedIndex = 1
            Ctl(Setup, "SoundVol1").Text = "42"
            Press(Ctl(Setup, "SoundVol1"))
            Ctl(Setup, "XML").PerformClick()
            Dim Config As String = File.ReadAllText(ConfigFile)
            Assert.Contains("<ADJUST>10650</ADJUST>", Config)
            ' StepNet index 5 is saved as 50 and LPT index 1 as 632, the values the other tests
            ' rely on.
            Assert.Contains("<STEPNET>50</STEPNET>", Config)
            Assert.Contains("<LPT>632</LPT>", Config)
            Ctl(Setup, "Adjust").Text = ""
            ' An empty Adjust must bring up the message and leave the saved file byte for byte
            ' unchanged.
            Assert.Equal("Check Adjust", MessageOf(Sub() Ctl(Setup, "XML").PerformClick()))
            Assert.Equal(Config, File.ReadAllText(ConfigFile))
            ' The line is set to 10 after saving, so a 42 after the restart must come from the
            ' start applying the saved volume rather than from the mixer's current value.
            Ctl(Setup, "SoundVol1").Text = "10"
            Press(Ctl(Setup, "SoundVol1"))
        End Using
        Using Setup As Form = Start(True)
            Assert.Equal({"10650", "50", "LPT2", "LINEIN/Line In(1)"}, {"Adjust", "StepNet", "LPT", "SoundMixer"}.Select(Function(Name) Ctl(Setup, Name).Text))
            Ctl(Setup, "SoundMixer").SelectedIndex = 0
            Ctl(Setup, "SoundMixer").SelectedIndex = 1
            Assert.Equal(42, Ctl(Setup, "SoundVolume").Value)
        End Using
    End Sub

    <Fact> Public Sub SuspendTurnsTheTunerOffAndResumeTunesIt()
        Using Setup As Form = Start()
            ' PowerModeChanged is private, so it is called by reflection with a Nothing sender.
            Dim PowerModeChanged As MethodInfo = Setup.GetType().GetMethod("PowerModeChanged", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' The log is cleared before each event so that Words sees only the word that event
            ' sends; Single then demands exactly one.
            File.WriteAllText(PortLog, "")
            PowerModeChanged.Invoke(Setup, {Nothing, New PowerModeChangedEventArgs(PowerModes.Suspend)})
            Assert.Equal(1, Words(888).Single()(17))
            Assert.StartsWith("disable USB", LastUsbLine())
            File.WriteAllText(PortLog, "")
            PowerModeChanged.Invoke(Setup, {Nothing, New PowerModeChangedEventArgs(PowerModes.Resume)})
            Assert.StartsWith("enable USB", LastUsbLine())
            Assert.Equal(0, Words(888).Single()(17))
        End Using
    End Sub

    ''' <summary>
    ''' No Using here: Close alone must disable USB.
    ''' </summary>
    <Fact> Public Sub CloseDisablesUsb()
        Start().Close()
        Assert.StartsWith("disable USB", LastUsbLine())
    End Sub

    <Fact> Public Sub SetRFSendsTheDividerAndStepBits()
        Using Setup As Form = Start()
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "Button1").PerformClick()
            Dim Word As Integer() = Words(888).Single()
            Assert.Equal(1124, Divider(Word))
            ' Skip(14) leaves the ten entries 14 to 23 of the 24-entry word.
            Assert.Equal(New Integer() {0, 0, 0, 0, 0, 0, 0, 0, 0, 1}, Word.Skip(14))
            Ctl(Setup, "StepNet").SelectedIndex = 5
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "Button1").PerformClick()
            Word = Words(888).Single()
            ' Going from the default step to StepNet index 5 doubles the divider: 1124 * 2 = 2248.
            Assert.Equal(2248, Divider(Word))
            Assert.Equal(New Integer() {0, 0, 1, 1}, Word.Skip(20))
        End Using
    End Sub

    <Fact> Public Sub TunerOffSetsEntry17AndHoldsThePowerPin()
        Using Setup As Form = Start()
            ' Index 4 makes bit 4 the power pin, so every write, including the final one with CE
            ' low, must carry 16.
            Ctl(Setup, "LPT_POWER").SelectedIndex = 4
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "Button2").PerformClick()
            Dim Word As Integer() = Words(888).Single()
            Assert.Equal(1124, Divider(Word))
            ' Third element after Skip(14) is entry 17, the one this test expects set.
            Assert.Equal(New Integer() {0, 0, 0, 1, 0, 0, 0, 0, 0, 1}, Word.Skip(14))
            Assert.All(Writes(), Sub(Write) Assert.Equal(16, Write(1) And 16))
        End Using
    End Sub

    ''' <summary>
    ''' RF uses a comma as its decimal sign; each bad field must stop the click before any port
    ''' write, so the log stays empty.
    ''' </summary>
    <Fact> Public Sub BadFieldsShowAMessageAndWriteNothing()
        Using Setup As Form = Start()
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "RF").Text = "abc"
            Assert.Equal("Check RF", MessageOf(Sub() Ctl(Setup, "Button1").PerformClick()))
            Ctl(Setup, "RF").Text = "101,7"
            Ctl(Setup, "Adjust").Text = ""
            Assert.Equal("Check Adjust", MessageOf(Sub() Ctl(Setup, "Button1").PerformClick()))
            Ctl(Setup, "Adjust").Text = "10700"
            Ctl(Setup, "Delay").Text = "2000"
            Assert.Equal("0 < Delay > 1000", MessageOf(Sub() Ctl(Setup, "Button1").PerformClick()))
            Assert.Equal("0 < Delay > 1000", MessageOf(Sub() Ctl(Setup, "Button2").PerformClick()))
            Assert.Empty(Writes())
        End Using
    End Sub

    <Fact> Public Sub PinButtonsWriteOneBitToTheChosenPort()
        Using Setup As Form = Start()
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "D3").Checked = True
            Ctl(Setup, "LPT").SelectedIndex = 1
            Ctl(Setup, "D0").Checked = True
            ' The second write is 1 and not 9: each pin button writes only its own bit, to the
            ' port chosen at that moment.
            Assert.Equal({New Integer() {888, 8}, New Integer() {632, 1}}, Writes())
        End Using
    End Sub

    <Fact> Public Sub TuneUpStepsUntilAStationOrTheBandEnd()
        Using Setup As Form = Start()
            ' All delays are zeroed so the seek runs without waiting.
            Ctl(Setup, "Delay").Text = "0"
            Ctl(Setup, "Delay_Seek").Text = "0"
            Ctl(Setup, "Delay_Stout").Text = "0"
            Ctl(Setup, "RF").Text = "107,8"
            ' Index 1 lets the seek run on to 108,1 after three words; index 0 stops it, and RF
            ' stays at 107,8 after two words whose entry 18 goes 1 then 0.
            Ctl(Setup, "LPT_SIG_Value").SelectedIndex = 1
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "TuneUp").PerformClick()
            Assert.Equal("108,1", Ctl(Setup, "RF").Text)
            Assert.Equal(3, Words(888).Count)
            Ctl(Setup, "RF").Text = "107,8"
            Ctl(Setup, "LPT_SIG_Value").SelectedIndex = 0
            File.WriteAllText(PortLog, "")
            Ctl(Setup, "TuneUp").PerformClick()
            Assert.Equal("107,8", Ctl(Setup, "RF").Text)
            Dim Sent As List(Of Integer()) = Words(888)
            Assert.Equal({1, 0}, Sent.Select(Function(Word) Word(18)))
            Assert.Equal(1185, Divider(Sent.Last()))
        End Using
    End Sub

    <Fact> Public Sub CardsAndTheirMixerLinesAreListed()
        Using Setup As Form = Start()
            Assert.Equal({"Stand-in Card 1", "Stand-in Card 2"}, Items(Setup, "SoundCard"))
            ' Each entry is a line name, the control's szName and its slot in parentheses: Wave
            ' sits in slot 5 and its mute in 5 + 8 = 13; slots the card lacks are left out.
            Assert.Equal({"SPEAKER/Master(0)", "LINEIN/Line In(1)", "MICROPHONE/Microphone(2)", "WAVEOUT/Wave(5)",
                          "SPEAKER_MUTE/Master Mute(8)", "LINEIN_MUTE/Line In Mute(9)", "MICROPHONE_MUTE/Microphone Mute(10)", "WAVEOUT_MUTE/Wave Mute(13)"},
                         Items(Setup, "SoundMixer"))
            Ctl(Setup, "SoundCard").SelectedIndex = 1
            ' The second card lists only its own lines, so the list is rebuilt when the card
            ' changes.
            Assert.Equal({"SPEAKER/Speakers(0)", "WAVEOUT/Wave(5)", "SPEAKER_MUTE/Speakers Mute(8)", "WAVEOUT_MUTE/Wave Mute(13)"},
                         Items(Setup, "SoundMixer"))
        End Using
    End Sub

    <Fact> Public Sub VolumeBoxSetsTheLineVolume()
        Using Setup As Form = Start()
            Ctl(Setup, "SoundMixer").SelectedIndex = 1
            Ctl(Setup, "SoundVol1").Text = "42"
            ' Only Enter applies the typed value; setting Text alone changes nothing.
            Press(Ctl(Setup, "SoundVol1"))
            Ctl(Setup, "SoundMixer").SelectedIndex = 0
            Ctl(Setup, "SoundMixer").SelectedIndex = 1
            Assert.Equal(42, Ctl(Setup, "SoundVolume").Value)
            Assert.Equal("42", Ctl(Setup, "SoundVol1").Text)
        End Using
    End Sub

    <Fact> Public Sub VolumeBoxPutsTheSliderBackForValuesOutOfRange()
        Using Setup As Form = Start()
            Dim Slider As String = CStr(Ctl(Setup, "SoundVolume").Value)
            ' 0, 150 and a non-number are all refused, and the box goes back to the slider's
            ' value.
            For Each Typed As String In {"0", "150", "x"}
                Ctl(Setup, "SoundVol1").Text = Typed
                Press(Ctl(Setup, "SoundVol1"))
                Assert.Equal(Slider, Ctl(Setup, "SoundVol1").Text)
            Next
        End Using
    End Sub

    <Fact> Public Sub SliderSetsTheLineVolume()
        Using Setup As Form = Start()
            Ctl(Setup, "SoundMixer").SelectedIndex = 2
            Ctl(Setup, "SoundVolume").Value = 30
            ' Setting Value does not raise Scroll, so OnScroll is invoked directly to act as the
            ' user moving the slider.
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Setup, "SoundVolume"), {EventArgs.Empty})
            Assert.Equal("30", Ctl(Setup, "SoundVol1").Text)
            Ctl(Setup, "SoundMixer").SelectedIndex = 0
            Ctl(Setup, "SoundMixer").SelectedIndex = 2
            Assert.Equal(30, Ctl(Setup, "SoundVolume").Value)
        End Using
    End Sub

    <Fact> Public Sub TdaLogHoldsOneBitPerClockRise()
        Dim WriteLPTNew As MethodInfo = Program.GetType("FMAvto.FMAvto.LPT").GetMethod("WriteLPTNew")
        File.Delete(Path.Combine(Folder, "TDA7330.txt"))
        Dim Setup As Form = Start()
        ' Read with bit 3 as clock and bit 2 as data, the rises 0→12 and 0→8 give 1 and 0, while
        ' the repeated 8 is no rise, which fits the two expected lines.
        For Each Bits As Integer In {0, 12, 0, 8, 8}
            WriteLPTNew.Invoke(Nothing, {888, Bits})
            ' Pumps messages for 100 ms after each write so the form's handlers can see every
            ' value before the next.
            Dim Until As Date = Now.AddMilliseconds(100)
            Do While Now < Until
                Application.DoEvents()
            Loop
        Next
        ' The form is closed before the file is read.
        Setup.Close()
        Assert.Equal({"1", "0"}, File.ReadAllLines(Path.Combine(Folder, "TDA7330.txt")))
    End Sub

    ''' <summary>
    ''' Shows a new form, from the default config.xml unless KeepConfig leaves the file in place.
    ''' </summary>
    Private Shared Function Start(Optional ByVal KeepConfig As Boolean = False) As Form
        ' With no file the form starts from defaults, as the malformed-config test shows it
        ' writing them.
        If Not KeepConfig Then File.Delete(Path.Combine(Folder, "config.xml"))
        Dim Setup As Form = Activator.CreateInstance(Program.GetType("FMAvto.FMAvto.Form1"))
        Setup.Show()
        ' Lets the form's load and show handlers run before the test touches any control.
        Application.DoEvents()
        Return Setup
    End Function

    Private Shared Function Ctl(ByVal Setup As Form, ByVal Name As String) As Object
        ' Searches nested containers too; the result is Object, so the tests use Text,
        ' SelectedIndex and Value late-bound, and a missing name throws on index 0.
        Return Setup.Controls.Find(Name, True)(0)
    End Function

    Private Shared Function Items(ByVal Setup As Form, ByVal Name As String) As String()
        Return DirectCast(Ctl(Setup, Name), ComboBox).Items.Cast(Of String)().ToArray()
    End Function

    Private Shared Sub Press(ByVal Box As Control)
        ' Raises the key-down handling an Enter key press would, without a real keystroke.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    Private Shared Function LastUsbLine() As String
        Return File.ReadAllLines(Path.Combine(Folder, "devcon.log")).Last()
    End Function

    ''' <summary>
    ''' Runs Action, closes the message box that it shows and returns the box's text (Mono's
    ''' message box keeps it in the field msgbox_text).
    ''' </summary>
    Private Shared Function MessageOf(ByVal Action As Action) As String
        Dim Text As String = Nothing
        ' A Windows Forms timer ticks on the UI thread, so it still runs while the modal box
        ' blocks inside Action.
        Dim Closer As New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms
                                        If Box.GetType().Name = "MessageBoxForm" Then
                                            Text = Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)
                                            Box.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Action()
        ' If no box appeared, Text stays Nothing and the caller's Assert.Equal fails.
        Closer.Dispose()
        Return Text
    End Function

    ''' <summary>
    ''' Each write in the port log as {port, value}.
    ''' </summary>
    Private Shared Function Writes() As Integer()()
        ' Each line is split at spaces and every part parsed, e.g. "888 5" becomes {888, 5}.
        Return File.ReadAllLines(PortLog).Select(Function(Line) Line.Split(" "c).Select(AddressOf Integer.Parse).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' The words sent to Port with the default pins CE D0, DATA D1 and CL D2: DATA is taken on
    ''' each rising edge of CL while CE is high, and a word ends when CE drops.
    ''' </summary>
    Private Shared Function Words(ByVal Port As Integer) As List(Of Integer())
        Dim Sent As New List(Of Integer())
        Dim Word As New List(Of Integer)
        Dim Clock As Integer = 0
        For Each Write As Integer() In Writes().Where(Function(W) W(0) = Port)
            ' CE (bit 0) low ends the current word; a word still open after the last write is
            ' never added.
            If (Write(1) And 1) = 0 Then
                If Word.Count > 0 Then Sent.Add(Word.ToArray())
                Word.Clear()
            ElseIf (Write(1) And 4) <> 0 And Clock = 0 Then
                Word.Add((Write(1) >> 1) And 1)
            End If
            ' Remembers this write's clock so the next one can tell a rise from a clock held high.
            Clock = Write(1) And 4
        Next
        Return Sent
    End Function

    Private Shared Function Divider(ByVal Word As Integer()) As Integer
        ' Entries 0 to 13 as binary with entry 0 lowest: 1 at entries 2, 5, 6 and 10 gives 4 + 32
        ' + 64 + 1024 = 1124.
        Return Enumerable.Range(0, 14).Sum(Function(Bit) Word(Bit) << Bit)
    End Function
End Class
