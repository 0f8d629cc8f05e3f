' Builds 24-bit control words from the RF, Adjust and step fields and sends them through a
' parallel port with the LPT module's WriteLPT, using the data, clock and enable pins picked in
' the combo boxes; it also sets sound-card mixer volumes through mMixer. Form1_Load runs
' devcon.exe to enable the USB devices, then loads or creates config.xml beside the executable,
' fills the lists, applies the saved settings, opens TDA7330.txt and starts Timer1, which logs
' port bits into that file. SetTuner, OffTuner and the TuneUp scan share the same checks and word
' layout and differ only in bits 17 and 18. XML_Click writes the current fields back into the
' XmlDocument kept from Load. Suspend sends the off word and disables the devices; resume enables
' them and sends the tuning word again.
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Xml

Friend Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Mixer slot index, 0 to 15, parsed from the "(N)" suffix of the SoundMixer item; every volume
    ''' read and write uses it, and XML_Click saves it as MIXER.
    ''' </summary>
    Private CurrentMixer As Short
    ''' <summary>
    ''' Kept from Form1_Load so that XML_Click can change the node texts in place and save the same
    ''' document.
    ''' </summary>
    Private configxml As XmlDocument
    ''' <summary>
    ''' VB file number for TDA7330.txt, taken by FreeFile in Form1_Load and closed in
    ''' Form1_Disposed; Timer1_Tick writes through it.
    ''' </summary>
    Private fFile As Integer
    ''' <summary>
    ''' Clock level from the previous Timer1 tick, used to find the 0-to-1 edge.
    ''' </summary>
    Private OldClockOne As Boolean

    ''' <summary>
    ''' On suspend, the off word goes out while the USB devices are still enabled, and then they are
    ''' disabled. On resume, the devices are enabled first, so the tuning word is written after
    ''' devcon has finished.
    ''' </summary>
    Private Sub PowerModeChanged(ByVal Sender As Object, ByVal e As PowerModeChangedEventArgs)
        Select Case e.Mode
            Case PowerModes.Suspend
                OffTuner()
                OnOffUsb(False)
            Case PowerModes.Resume
                OnOffUsb(True)
                SetTuner()
        End Select
    End Sub

    ''' <summary>
    ''' Cleanup runs in reverse order of Form1_Load's setup: mixer, USB devices, power handler, log
    ''' file.
    ''' </summary>
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        mMixer.CloseMixer()
        OnOffUsb(False)
        ' SystemEvents is static, so without this removal the event would keep a reference to the
        ' disposed form and could still call into it.
        RemoveHandler SystemEvents.PowerModeChanged, AddressOf PowerModeChanged
        ' FileClose errors are ignored, so disposal still finishes when Form1_Load never reached
        ' FileOpen and fFile is still 0.
        Try
            FileClose(fFile)
        Catch ex As Exception
        End Try
    End Sub
    Public WithEvents procDE As Process

    ''' <summary>
    ''' Both Exited and Disposed clear the field, so procDE is Nothing once the last devcon run has
    ''' ended or been disposed.
    ''' </summary>
    Private Sub procDE_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles procDE.Exited, procDE.Disposed
        procDE = Nothing
    End Sub

    ''' <summary>
    ''' Runs devcon.exe from the executable's folder with "enable" or "disable" and the hardware-ID
    ''' pattern as arguments, in a hidden window, and blocks until it exits.
    ''' </summary>
    Private Sub OnOffUsb(ByVal OnOff As Boolean)
        Dim Directory As String
        Directory = Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName
        ' Cuts the module path at its last backslash, which leaves the folder without a trailing
        ' backslash.
        Directory = Directory.Substring(0, Directory.LastIndexOf("\"))
        procDE = New Process
        procDE.StartInfo.FileName = Directory & "\devcon.exe"
        procDE.StartInfo.WorkingDirectory = Directory
        If (OnOff = True) Then
            procDE.StartInfo.Arguments = "enable USB\Vid_16c0*"
        Else
            procDE.StartInfo.Arguments = "disable USB\Vid_16c0*"
        End If
        ' Process raises Exited only when EnableRaisingEvents is True; procDE_Disposed depends on
        ' that event.
        procDE.EnableRaisingEvents = True
        procDE.StartInfo.CreateNoWindow = True
        procDE.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' Exited can clear procDE on another thread before the wait, so the wait uses its own
        ' reference.
        Dim Started As Process = procDE
        procDE.Start()
        ' Blocks the calling thread, which is the UI thread for every caller here, until devcon
        ' exits.
        Started.WaitForExit()
    End Sub
   
    ''' <summary>
    ''' The order of steps matters: devices are enabled, then the config is read, then the lists are
    ''' filled with defaults, then the saved values overwrite those defaults, and only after that do
    ''' the log file and Timer1 start.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Directory As String
        Dim i As Integer
        Dim CardList() As String
        Dim CardCount As Integer
        Directory = Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName
        ' The devcon call finishes before anything else runs, because OnOffUsb waits for the
        ' process to exit.
        OnOffUsb(True)
        Directory = Directory.Substring(0, Directory.LastIndexOf("\")) & "\config.xml"
        configxml = New XmlDocument
        ' Any load failure, whether the file is missing or not parseable XML, replaces config.xml
        ' with the default document below.
        Try
            configxml.Load(Directory)
        Catch ex As Exception
            ' Opening with FileMode.Create makes the file exist with zero length; the StreamWriter
            ' then overwrites it in ASCII.
            Dim fs As System.IO.FileStream = New System.IO.FileStream(Directory, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Write)
            fs.Close()
            Dim sw As IO.StreamWriter = New IO.StreamWriter(Directory, False, System.Text.Encoding.ASCII)
            sw.Write("<APPCONFIG>" & vbCrLf & _
              "  <TUNER>" & vbCrLf & _
              "    <LPT>888</LPT>" & vbCrLf & _
              "    <LPTCE>0</LPTCE>" & vbCrLf & _
              "    <LPTDATA>1</LPTDATA>" & vbCrLf & _
              "    <LPTCL>2</LPTCL>" & vbCrLf & _
              "    <ADJUST>10700</ADJUST>" & vbCrLf & _
              "    <STEPNET>100</STEPNET>" & vbCrLf & _
              "    <DELAYBIT>5</DELAYBIT>" & vbCrLf & _
              "  </TUNER>" & vbCrLf & _
              "  <SOUND>" & vbCrLf & _
              "    <CARD>0</CARD>" & vbCrLf & _
              "    <MIXER>0</MIXER>" & vbCrLf & _
              "    <VOLUME>50</VOLUME>" & vbCrLf & _
              "  </SOUND>" & vbCrLf & _
              "</APPCONFIG>" & vbCrLf)
            sw.Close()
            ' Loads again from the file just written, so configxml always holds a document with
            ' every node that later code selects.
            configxml.Load(Directory)
        End Try

        StepNet.Items.Add("1")
        StepNet.Items.Add("5")
        StepNet.Items.Add("9")
        StepNet.Items.Add("10")
        StepNet.Items.Add("25")
        StepNet.Items.Add("50")
        StepNet.Items.Add("100")
        ' Index 6 is "100", the last item added.
        StepNet.SelectedIndex = 6
        LPT.Items.Add("LPT1")
        LPT.Items.Add("LPT2")
        LPT.Items.Add("LPT3")
        ' This default of LPT2 remains when the saved LPT text matches none of the three cases
        ' below.
        LPT.SelectedIndex = 1
        For i = 0 To 7 Step 1
            LPT_CE.Items.Add("D" & CStr(i))
            LPT_CL.Items.Add("D" & CStr(i))
            LPT_DATA.Items.Add("D" & CStr(i))
            LPT_POWER.Items.Add("D" & CStr(i))
            LPT_TDA_CL.Items.Add("D" & CStr(i))
            LPT_TDA_DATA.Items.Add("D" & CStr(i))
            LPT_SIG.Items.Add("D" & CStr(i))
            LPT_STOUT.Items.Add("D" & CStr(i))
        Next i
        LPT_SIG_Value.Items.Add("0")
        LPT_SIG_Value.Items.Add("1")
        ' This extra item sits at index 8, after D0 to D7; the tuner methods turn index 8 into POW
        ' = -1.
        LPT_POWER.Items.Add("Нет")
        LPT_CE.SelectedIndex = 0
        LPT_DATA.SelectedIndex = 1
        LPT_CL.SelectedIndex = 2
        LPT_POWER.SelectedIndex = 8
        LPT_TDA_CL.SelectedIndex = 4
        LPT_TDA_DATA.SelectedIndex = 5
        LPT_SIG.SelectedIndex = 4
        LPT_STOUT.SelectedIndex = 5
        LPT_SIG_Value.SelectedIndex = 0
        ' EnumSndDevices fills CardList and returns the count that bounds the loop.
        CardCount = mMixer.EnumSndDevices(CardList)
        For i = 0 To CardCount
            SoundCard.Items.Add(CardList(i))
        Next i
        ' Setting the index fires SoundCard_SelectedIndexChanged, which opens that card's mixer
        ' and fills SoundMixer; the MIXER search further down depends on that list already
        ' existing.
        SoundCard.SelectedIndex = 0
        ' The loaded config.xml is put into the fields, read back as XML_Click writes it: LPT as
        ' the port address, the pins, card and mixer slot as indexes. Its volume is set on the line.
        Select Case configxml.SelectSingleNode("/APPCONFIG/TUNER/LPT").InnerText
            Case "888"
                LPT.SelectedIndex = 0
            Case "632"
                LPT.SelectedIndex = 1
            Case "956"
                LPT.SelectedIndex = 2
        End Select
        ' The pin nodes hold combo indexes: 0 means D0, 1 means D1, and so on.
        LPT_CE.SelectedIndex = CInt(configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTCE").InnerText)
        LPT_DATA.SelectedIndex = CInt(configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTDATA").InnerText)
        LPT_CL.SelectedIndex = CInt(configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTCL").InnerText)
        Adjust.Text = configxml.SelectSingleNode("/APPCONFIG/TUNER/ADJUST").InnerText
        StepNet.Text = configxml.SelectSingleNode("/APPCONFIG/TUNER/STEPNET").InnerText
        Delay.Text = configxml.SelectSingleNode("/APPCONFIG/TUNER/DELAYBIT").InnerText
        ' A CARD value other than 0 fires the SoundCard handler again, which rebuilds SoundMixer
        ' for the saved card before the search runs.
        SoundCard.SelectedIndex = CInt(configxml.SelectSingleNode("/APPCONFIG/SOUND/CARD").InnerText)
        For i = 0 To SoundMixer.Items.Count - 1
            ' Matches the item whose text ends in "(N)" for the saved slot N. For example, MIXER 1
            ' matches "LINEIN/...(1)". Selecting it fires SoundMixer_SelectedIndexChanged, which
            ' sets CurrentMixer. With no match, the first item stays selected.
            If SoundMixer.Items(i).EndsWith("(" & configxml.SelectSingleNode("/APPCONFIG/SOUND/MIXER").InnerText & ")") Then SoundMixer.SelectedIndex = i
        Next i
        SoundVolume.Value = CInt(configxml.SelectSingleNode("/APPCONFIG/SOUND/VOLUME").InnerText)
        SoundVol1.Text = CStr(SoundVolume.Value)
        ' The saved volume replaces the level that SoundMixer_SelectedIndexChanged read from the
        ' mixer a moment earlier.
        mMixer.Volume(CurrentMixer) = SoundVolume.Value
        fFile = FreeFile()
        ' Directory still holds the config.xml path, so it is cut back to the folder again.
        ' OpenMode.Output truncates any earlier log.
        FileOpen(fFile, Directory.Substring(0, Directory.LastIndexOf("\")) & "\TDA7330.txt", OpenMode.Output)
        ' The timer starts only after fFile is open, because each tick may call PrintLine on it.
        Timer1.Enabled = True
        ' Subscribed last, so a power event can't call SetTuner or OffTuner before the fields are
        ' filled.
        AddHandler SystemEvents.PowerModeChanged, AddressOf PowerModeChanged
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SetTuner()
    End Sub

    ''' <summary>
    ''' Sends one 24-bit word. Bits 0-13 hold the divider (Adjust + RF×1000) / step with the lowest
    ''' bit first. Bits 14-19 are 0, bits 20-22 are HC, HI and W from the step, and bit 23 is 1. Any
    ''' input that fails its check shows a message box and returns without writing anything.
    ''' </summary>
    Private Sub SetTuner()
        Dim IntermediateFrequency As Integer
        Dim tmp(23) As Short
        Dim DelayBit As Integer
        Dim J As Short
        Dim LPTI As Integer
        Dim rtmp As Integer
        Dim RFN As Integer
        Dim StepN As Integer
        Dim HC, W, HI As Short
        Dim STmp As String
        'Convert Value
        Try
            ' Adjust must be a whole number in the same units as RF×1000; the default config uses
            ' 10700.
            IntermediateFrequency = CInt(Adjust.Text)
        Catch ex As Exception
            MsgBox("Check Adjust")
            Exit Sub
        End Try

        Try
            ' RF is typed with a decimal point and scaled by 1000. For example, "100.5" gives RFN
            ' = 100500.
            RFN = CInt(CSng(RF.Text) * 1000)
        Catch ex As Exception
            MsgBox("Check RF")
            Exit Sub
        End Try
        StepN = CInt(StepNet.Text)
        ' Steps 1, 5, 9, 10, 25 and 50 each have their own HC/HI/W pattern. Step 100, like any
        ' other value, falls to Case Else and gets all zeros.
        Select Case StepN
            Case 1
                HC = 1
                HI = 1
                W = 0
            Case 5
                HC = 1
                HI = 1
                W = 1
            Case 9
                HC = 1
                HI = 0
                W = 1
            Case 10
                HC = 1
                HI = 0
                W = 0
            Case 25
                HC = 0
                HI = 1
                W = 0
            Case 50
                HC = 0
                HI = 0
                W = 1
            Case Else
                HC = 0
                HI = 0
                W = 0
        End Select
        ' Example: Adjust 10700, RF 100.5 and step 100 give (10700 + 100500) / 100 = 1112. With
        ' step 25 the result is 4448. Bits 0-13 can hold values up to 16383.
        rtmp = CInt((IntermediateFrequency + RFN) / StepN)
        STmp = Global.FMAvto.FMAvto.LPT.Bin(rtmp, 14)
        ' Mid reads from the end of the string back to its start, so tmp(0) gets the last of the
        ' 14 characters and tmp(13) the first.
        For J = 0 To 13
            tmp(J) = CShort(Mid(STmp, 14 - J, 1))
        Next
        ' In SetTuner bits 14 to 19 are all 0; OffTuner sets bit 17 and the TuneUp search sets bit
        ' 18 instead.
        tmp(14) = 0
        tmp(15) = 0
        tmp(16) = 0
        tmp(17) = 0
        tmp(18) = 0
        tmp(19) = 0
        tmp(20) = HC
        tmp(21) = HI
        tmp(22) = W
        tmp(23) = 1
        ' Decimal port base addresses: 888 = 0x378, 632 = 0x278 and 956 = 0x3BC. Any other text
        ' leaves LPTI at 0.
        If LPT.Text = "LPT1" Then
            LPTI = 888
        ElseIf LPT.Text = "LPT2" Then
            LPTI = 632
        ElseIf LPT.Text = "LPT3" Then
            LPTI = 956
        End If
        Try
            ' The Single is rounded into an Integer, so "12.7" becomes 13. The check accepts 0 to
            ' 1000 inclusive.
            DelayBit = CSng(Delay.Text)
            If DelayBit < 0 Or DelayBit > 1000 Then
                MsgBox("0 < Delay > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay")
            Exit Sub
        End Try
        Dim POW As Integer
        ' Index 8 is the extra item after D0-D7, and it is passed as -1; indexes 0-7 pass the pin
        ' number.
        If LPT_POWER.SelectedIndex = 8 Then
            POW = -1
        Else
            POW = LPT_POWER.SelectedIndex
        End If
        ' The word goes out with the port address, the per-bit delay and the three pin indexes.
        ' LPTI is 0 when LPT's text matched none of the three names.
        Global.FMAvto.FMAvto.LPT.WriteLPT(tmp, LPTI, DelayBit, CShort(LPT_CE.SelectedIndex), CShort(LPT_DATA.SelectedIndex), CShort(LPT_CL.SelectedIndex), POW)
    End Sub

    ''' <summary>
    ''' Builds the same word as SetTuner, except that bit 17 is 1. The Delay check runs here before
    ''' the step is read, while in SetTuner it comes after the word is built.
    ''' </summary>
    Private Sub OffTuner()
        Dim IntermediateFrequency As Integer
        Dim tmp(23) As Short
        Dim DelayBit As Integer
        Dim J As Short
        Dim LPTI As Integer
        Dim rtmp As Integer
        Dim RFN As Integer
        Dim StepN As Integer
        Dim HC, W, HI As Short
        Dim STmp As String
        'Convert Value
        Try
            IntermediateFrequency = CInt(Adjust.Text)
        Catch ex As Exception
            MsgBox("Check Adjust")
            Exit Sub
        End Try

        Try
            RFN = CInt(CSng(RF.Text) * 1000)
        Catch ex As Exception
            MsgBox("Check RF")
            Exit Sub
        End Try
        Try
            DelayBit = CSng(Delay.Text)
            If DelayBit < 0 Or DelayBit > 1000 Then
                MsgBox("0 < Delay > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay")
            Exit Sub
        End Try
        StepN = CInt(StepNet.Text)
        Select Case StepN
            Case 1
                HC = 1
                HI = 1
                W = 0
            Case 5
                HC = 1
                HI = 1
                W = 1
            Case 9
                HC = 1
                HI = 0
                W = 1
            Case 10
                HC = 1
                HI = 0
                W = 0
            Case 25
                HC = 0
                HI = 1
                W = 0
            Case 50
                HC = 0
                HI = 0
                W = 1
            Case Else
                HC = 0
                HI = 0
                W = 0
        End Select
        rtmp = CInt((IntermediateFrequency + RFN) / StepN)
        STmp = Global.FMAvto.FMAvto.LPT.Bin(rtmp, 14)
        For J = 0 To 13
            tmp(J) = CShort(Mid(STmp, 14 - J, 1))
        Next
        tmp(14) = 0
        tmp(15) = 0
        tmp(16) = 0
        ' This set bit is the only difference from the word SetTuner sends.
        tmp(17) = 1
        tmp(18) = 0
        tmp(19) = 0
        tmp(20) = HC
        tmp(21) = HI
        tmp(22) = W
        tmp(23) = 1
        If LPT.Text = "LPT1" Then
            LPTI = 888
        ElseIf LPT.Text = "LPT2" Then
            LPTI = 632
        ElseIf LPT.Text = "LPT3" Then
            LPTI = 956
        End If
        Dim POW As Integer
        If LPT_POWER.SelectedIndex = 8 Then
            POW = -1
        Else
            POW = LPT_POWER.SelectedIndex
        End If
        Global.FMAvto.FMAvto.LPT.WriteLPT(tmp, LPTI, DelayBit, CShort(LPT_CE.SelectedIndex), CShort(LPT_DATA.SelectedIndex), CShort(LPT_CL.SelectedIndex), POW)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        OffTuner()
    End Sub
    ''' <summary>
    ''' Opens the mixer of the chosen card and lists each of its 16 control slots whose szName is
    ''' not empty. The slot number goes into every item's text, because a slot with an empty name is
    ''' skipped and list positions therefore need not match slot numbers.
    ''' </summary>
    Private Sub SoundCard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoundCard.SelectedIndexChanged
        Dim VolumeCount As Short
        Dim NameSndMixer As String
        mMixer.OpenMixer(SoundCard.SelectedIndex)
        SoundMixer.Items.Clear()
        ' Slots 0-7 are level controls and slots 8-15 the matching mute controls, in the same
        ' order.
        For VolumeCount = 0 To 15 Step 1
            If Len(mMixer.uMixerControls(VolumeCount).szName) > 0 Then
                Select Case VolumeCount
                    Case 0
                        NameSndMixer = "SPEAKER"
                    Case 1
                        NameSndMixer = "LINEIN"
                    Case 2
                        NameSndMixer = "MICROPHONE"
                    Case 3
                        NameSndMixer = "SYNTHESIZER"
                    Case 4
                        NameSndMixer = "COMPACTDISC"
                    Case 5
                        NameSndMixer = "WAVEOUT"
                    Case 6
                        NameSndMixer = "TELEPHONE"
                    Case 7
                        NameSndMixer = "UNDEFINED"
                    Case 8
                        NameSndMixer = "SPEAKER_MUTE"
                    Case 9
                        NameSndMixer = "LINEIN_MUTE"
                    Case 10
                        NameSndMixer = "MICROPHONE_MUTE"
                    Case 11
                        NameSndMixer = "SYNTHESIZER_MUTE"
                    Case 12
                        NameSndMixer = "COMPACTDISC_MUTE"
                    Case 13
                        NameSndMixer = "WAVEOUT_MUTE"
                    Case 14
                        NameSndMixer = "TELEPHONE_MUTE"
                    Case 15
                        NameSndMixer = "UNDEFINED_MUTE"
                End Select
                ' Item text is the fixed slot name, "/", the control's szName and the slot in
                ' parentheses. For example, slot 1 named "Line In" gives "LINEIN/Line In(1)".
                SoundMixer.Items.Add(NameSndMixer & "/" & mMixer.uMixerControls(VolumeCount).szName & "(" & CStr(VolumeCount) & ")")
            End If
        Next VolumeCount
        ' Selecting the first item fires SoundMixer_SelectedIndexChanged, so CurrentMixer follows
        ' every card change.
        SoundMixer.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Recovers the slot number from the item text and shows that slot's current volume on the
    ''' slider and in the text box.
    ''' </summary>
    Private Sub SoundMixer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoundMixer.SelectedIndexChanged
        Dim I As Short
        ' Scans from the right for the last "(", so a szName that itself contains parentheses
        ' still parses. In "LINEIN/Line In(1)" the "(" is at position 15, which gives Mid(text,
        ' 16, 17 - 15 - 1) = "1".
        For I = Len(SoundMixer.Items(SoundMixer.SelectedIndex)) To 1 Step -1
            If (Mid(SoundMixer.Items(SoundMixer.SelectedIndex), I, 1) = "(") Then
                CurrentMixer = CShort(Mid(SoundMixer.Items(SoundMixer.SelectedIndex), I + 1, Len(SoundMixer.Items(SoundMixer.SelectedIndex)) - I - 1))
                SoundVolume.Value = mMixer.Volume(CurrentMixer)
                SoundVol1.Text = CStr(SoundVolume.Value)
                Exit For
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Each slider movement is written to the mixer at once, and the text box follows it.
    ''' </summary>
    Private Sub SoundVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoundVolume.Scroll
        mMixer.Volume(CurrentMixer) = SoundVolume.Value
        SoundVol1.Text = CStr(SoundVolume.Value)
    End Sub

    ''' <summary>
    ''' Acts only on Enter; typed text has no effect until then.
    ''' </summary>
    Private Sub SoundVol1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SoundVol1.KeyDown
        Dim SoundVolInt As Short
        If e.KeyCode = Keys.Enter Then
            Try
                SoundVolInt = CShort(SoundVol1.Text)
                ' Accepts 1 to 99 only; 0, 100, out-of-range and non-numeric text all restore the
                ' slider's current value in the box.
                If SoundVolInt > 0 And SoundVolInt < 100 Then
                    SoundVolume.Value = SoundVolInt
                    mMixer.Volume(CurrentMixer) = SoundVolume.Value
                Else
                    SoundVol1.Text = CStr(SoundVolume.Value)
                End If
            Catch ex As Exception
                SoundVol1.Text = CStr(SoundVolume.Value)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks Adjust and Delay as the tuner methods do, then writes the fields back into configxml
    ''' and saves it over config.xml. Form1_Load reads each node back in the same form.
    ''' </summary>
    Private Sub XML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XML.Click
        Dim DelayBit, StepN, IntermediateFrequency As Integer
        Dim LPTI As Integer
        Dim Directory As String

        Directory = Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName
        Try
            IntermediateFrequency = CInt(Adjust.Text)
        Catch ex As Exception
            MsgBox("Check Adjust")
            Exit Sub
        End Try
        StepN = CInt(StepNet.Text)
        If LPT.Text = "LPT1" Then
            LPTI = 888
        ElseIf LPT.Text = "LPT2" Then
            LPTI = 632
        ElseIf LPT.Text = "LPT3" Then
            LPTI = 956
        End If
        Try
            DelayBit = CSng(Delay.Text)
            If DelayBit < 0 Or DelayBit > 1000 Then
                MsgBox("0 < Delay > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay")
            Exit Sub
        End Try
        Directory = Directory.Substring(0, Directory.LastIndexOf("\")) & "\config.xml"
        ' The port is saved as its decimal address. If no name matched, 0 is saved, which
        ' Form1_Load doesn't recognise, so on the next start LPT falls back to LPT2.
        configxml.SelectSingleNode("/APPCONFIG/TUNER/LPT").InnerText = CStr(LPTI)
        configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTCE").InnerText = CStr(LPT_CE.SelectedIndex)
        configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTDATA").InnerText = CStr(LPT_DATA.SelectedIndex)
        configxml.SelectSingleNode("/APPCONFIG/TUNER/LPTCL").InnerText = CStr(LPT_CL.SelectedIndex)
        configxml.SelectSingleNode("/APPCONFIG/TUNER/ADJUST").InnerText = CStr(IntermediateFrequency)
        configxml.SelectSingleNode("/APPCONFIG/TUNER/STEPNET").InnerText = CStr(StepN)
        ' The rounded Integer is saved, not the typed text.
        configxml.SelectSingleNode("/APPCONFIG/TUNER/DELAYBIT").InnerText = CStr(DelayBit)
        configxml.SelectSingleNode("/APPCONFIG/SOUND/CARD").InnerText = CStr(SoundCard.SelectedIndex)
        ' The slot number is saved, not the list position; Form1_Load finds the item again by its
        ' "(N)" suffix.
        configxml.SelectSingleNode("/APPCONFIG/SOUND/MIXER").InnerText = CStr(CurrentMixer)
        configxml.SelectSingleNode("/APPCONFIG/SOUND/VOLUME").InnerText = CStr(SoundVolume.Value)
        configxml.Save(Directory)
    End Sub

    ''' <summary>
    ''' Each of D0-D7 writes the single value 2^n for its own pin when it is checked, and nothing
    ''' when it is unchecked. It never combines the checked boxes, so D0 sends 1 even while other
    ''' boxes are checked.
    ''' </summary>
    Private Sub D0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D0.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        ' D0 is bit 0, value 1; the other handlers use 2, 4, 8 and so on up to 128 for D7.
        MyData = 1
        If D0.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D1.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 2
        If D1.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D2.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 4
        If D2.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D3.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 8
        If D3.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D4.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 16
        If D4.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D5.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 32
        If D5.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    Private Sub D6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D6.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 64
        If D6.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    ''' <summary>
    ''' Same as D0, with bit 7 and value 128.
    ''' </summary>
    Private Sub D7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles D7.CheckedChanged
        Dim MyData As Integer
        Dim MyLPT As Integer
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        MyData = 128
        If D7.Checked = True Then
            Global.FMAvto.FMAvto.LPT.WriteLPTNew(MyLPT, MyData)
        End If
    End Sub

    ''' <summary>
    ''' Polls the port on each tick and appends the TDA data bit to TDA7330.txt, one line per bit,
    ''' whenever the selected clock pin goes from 0 to 1.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim MyLPT As Integer
        Dim DataD As Integer
        Dim DataStr As String
        If LPT.Text = "LPT1" Then
            MyLPT = 888
        ElseIf LPT.Text = "LPT2" Then
            MyLPT = 632
        ElseIf LPT.Text = "LPT3" Then
            MyLPT = 956
        End If
        ' The byte read is turned into an 8-character string, and both pins are then picked from
        ' it by position.
        DataD = Global.FMAvto.FMAvto.LPT.ReadLPT(MyLPT)
        DataStr = Global.FMAvto.FMAvto.LPT.Bin(DataD, 8)
        ' Logs one data bit per rising edge of the TDA clock line. OldClockOne remembers the last
        ' level, so a clock held at 1 writes only once and a return to 0 re-arms it. Index n reads
        ' character n + 1 of the 8-character string.
        If (CDbl(Mid(DataStr, LPT_TDA_CL.SelectedIndex + 1, 1)) = 1) And OldClockOne = False Then
            OldClockOne = True
            PrintLine(fFile, Mid(DataStr, LPT_TDA_DATA.SelectedIndex + 1, 1))
        ElseIf (CDbl(Mid(DataStr, LPT_TDA_CL.SelectedIndex + 1, 1)) = 0) And OldClockOne = True Then
            OldClockOne = False
        End If
    End Sub


    ''' <summary>
    ''' Searches upward from the current RF. Each step sends a word with bit 18 set, waits
    ''' Delay_Seek ms and checks the SIG pin; on a match it waits Delay_Stout ms and checks STOUT.
    ''' STOUT at 0 sends the same frequency again with bit 18 clear and stops; otherwise RF goes up
    ''' one step.
    ''' </summary>
    Private Sub TuneUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TuneUp.Click
        Dim IntermediateFrequency As Integer
        Dim tmp(23) As Short
        Dim DelayBit As Integer
        Dim DelayStout As Integer
        Dim K As Integer
        Dim J1 As Short
        Dim LPTI As Integer
        Dim rtmp As Integer
        Dim RFN As Integer
        Dim StepN As Integer
        Dim HC, W, HI As Short
        Dim STmp As String
        Dim STmp1 As String
        Dim POW As Integer
        Dim DelaySeek As Integer
        'Convert Value
        Try
            IntermediateFrequency = CInt(Adjust.Text)
        Catch ex As Exception
            MsgBox("Check Adjust")
            Exit Sub
        End Try

        Try
            RFN = CInt(CSng(RF.Text) * 1000)
        Catch ex As Exception
            MsgBox("Check RF")
            Exit Sub
        End Try
        StepN = CInt(StepNet.Text)
        Select Case StepN
            Case 1
                HC = 1
                HI = 1
                W = 0
            Case 5
                HC = 1
                HI = 1
                W = 1
            Case 9
                HC = 1
                HI = 0
                W = 1
            Case 10
                HC = 1
                HI = 0
                W = 0
            Case 25
                HC = 0
                HI = 1
                W = 0
            Case 50
                HC = 0
                HI = 0
                W = 1
            Case Else
                HC = 0
                HI = 0
                W = 0
        End Select
        If LPT.Text = "LPT1" Then
            LPTI = 888
        ElseIf LPT.Text = "LPT2" Then
            LPTI = 632
        ElseIf LPT.Text = "LPT3" Then
            LPTI = 956
        End If
        Try
            DelayBit = CSng(Delay.Text)
            If DelayBit < 0 Or DelayBit > 1000 Then
                MsgBox("0 < Delay > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay")
            Exit Sub
        End Try

        Try
            ' Like the other delays this is rounded to an Integer; Thread.Sleep takes it in
            ' milliseconds.
            DelaySeek = CSng(Delay_Seek.Text)
            If DelaySeek < 0 Or DelaySeek > 1000 Then
                MsgBox("0 < Delay Seek > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay Seek")
            Exit Sub
        End Try

        Try
            DelayStout = CSng(Delay_Stout.Text)
            If DelayStout < 0 Or DelayStout > 1000 Then
                MsgBox("0 < Delay Stout > 1000")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Check Delay Stout")
            Exit Sub
        End Try
        If LPT_POWER.SelectedIndex = 8 Then
            POW = -1
        Else
            POW = LPT_POWER.SelectedIndex
        End If

        ' Runs on the UI thread and blocks it until a stop is found or the limit is passed.
        Do
            ' Stops when RFN passes 108000, meaning RF above 108. An RF that starts above that
            ' sends nothing.
            If RFN > 108000 Then Exit Do
            rtmp = CInt((IntermediateFrequency + RFN) / StepN)
            STmp = Global.FMAvto.FMAvto.LPT.Bin(rtmp, 14)
            For J1 = 0 To 13
                tmp(J1) = CShort(Mid(STmp, 14 - J1, 1))
            Next
            tmp(14) = 0
            tmp(15) = 0
            tmp(16) = 0
            tmp(17) = 0
            ' Bit 18 is set only in the words sent while searching.
            tmp(18) = 1
            tmp(19) = 0
            tmp(20) = HC
            tmp(21) = HI
            tmp(22) = W
            tmp(23) = 1
            Global.FMAvto.FMAvto.LPT.WriteLPT(tmp, LPTI, DelayBit, CShort(LPT_CE.SelectedIndex), CShort(LPT_DATA.SelectedIndex), CShort(LPT_CL.SelectedIndex), POW)
            System.Threading.Thread.Sleep(DelaySeek)
            K = Global.FMAvto.FMAvto.LPT.ReadLPT(LPTI)
            STmp1 = Global.FMAvto.FMAvto.LPT.Bin(K, 8)
            ' The SIG character, "0" or "1", is compared with the index of LPT_SIG_Value, whose
            ' items are "0" and "1" in that order, so the index equals the level it names.
            If (CDbl(Mid(STmp1, LPT_SIG.SelectedIndex + 1, 1)) = LPT_SIG_Value.SelectedIndex) Then
                System.Threading.Thread.Sleep(DelayStout)
                K = Global.FMAvto.FMAvto.LPT.ReadLPT(LPTI)
                STmp1 = Global.FMAvto.FMAvto.LPT.Bin(K, 8)
                ' STOUT must read 0 after the second wait; 1 moves the search on by one step.
                If (CDbl(Mid(STmp1, LPT_STOUT.SelectedIndex + 1, 1)) = 0) Then
                    ' K is reused as the divider and gets the same value as rtmp for this RFN.
                    K = CInt((IntermediateFrequency + RFN) / StepN)
                    STmp = Global.FMAvto.FMAvto.LPT.Bin(K, 14)
                    For J1 = 0 To 13
                        tmp(J1) = CShort(Mid(STmp, 14 - J1, 1))
                    Next
                    tmp(14) = 0
                    tmp(15) = 0
                    tmp(16) = 0
                    tmp(17) = 0
                    ' Bit 18 cleared gives the same layout SetTuner uses, so the found frequency
                    ' is sent as a plain tuning word.
                    tmp(18) = 0
                    tmp(19) = 0
                    tmp(20) = HC
                    tmp(21) = HI
                    tmp(22) = W
                    tmp(23) = 1
                    Global.FMAvto.FMAvto.LPT.WriteLPT(tmp, LPTI, DelayBit, CShort(LPT_CE.SelectedIndex), CShort(LPT_DATA.SelectedIndex), CShort(LPT_CL.SelectedIndex), POW)
                    Exit Do
                Else
                    ' RFN grows by StepN, which raises the divider by exactly 1. For example,
                    ' 100500 → 100600 with step 100, so RF shows 100.6 and the divider goes from
                    ' 1112 to 1113.
                    RFN = RFN + StepN
                    RF.Text = CStr(RFN / 1000)
                    ' Refresh repaints the form at once, so RF shows each step even though the
                    ' loop keeps the message queue from running.
                    Me.Refresh()
                End If
            Else
                RFN = RFN + StepN
                RF.Text = CStr(RFN / 1000)
                Me.Refresh()
            End If
        Loop
    End Sub
End Class
