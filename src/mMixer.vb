Imports System.Runtime.InteropServices

''' <summary>
''' The sound card mixers of winmm.dll. uMixerControls holds the chosen card's volume controls in
''' slots 0 to 7 and the mute controls of the same lines in slots 8 to 15.
''' </summary>
Module mMixer
    ''' <summary>
    ''' Tells winmm that the first argument is the handle hMixer got from mixerOpen rather than a
    ''' device index; every line and control call below ORs it into its flags.
    ''' </summary>
    Private Const MIXER_OBJECTF_HMIXER As Integer = &H80000000
    ''' <summary>
    ''' With this flag mixerGetLineInfo finds the line by the dwComponentType already set in the
    ''' structure, and it fills in dwLineID and the other fields.
    ''' </summary>
    Private Const MIXER_GETLINEINFOF_COMPONENTTYPE As Integer = 3
    ''' <summary>
    ''' Asks for the first control of dwControlType on dwLineID, so a buffer for one MIXERCONTROL is
    ''' enough (cControls = 1).
    ''' </summary>
    Private Const MIXER_GETLINECONTROLSF_ONEBYTYPE As Integer = 2
    ''' <summary>
    ''' Used for both get and set, so paDetails holds one plain 32-bit value per channel asked for.
    ''' </summary>
    Private Const MIXER_GETCONTROLDETAILSF_VALUE As Integer = 0
    ''' <summary>
    ''' OpenMixer asks for this type in slots 0 to 7 and for the mute type below in slots 8 to 15.
    ''' </summary>
    Private Const MIXERCONTROL_CONTROLTYPE_VOLUME As Integer = &H50030001
    Private Const MIXERCONTROL_CONTROLTYPE_MUTE As Integer = &H20010002

    ''' <summary>
    ''' Fields follow the ANSI mixerGetDevCapsA layout with 1-byte packing; only szPname is read, by
    ''' EnumSndDevices.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure MIXERCAPS
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
        Public fdwSupport As Integer
        Public cDestinations As Integer
    End Structure

    ''' <summary>
    ''' Reused across OpenMixer's loop: cbStruct and dwComponentType go in, dwLineID comes out and
    ''' is handed to MIXERLINECONTROLS.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure MIXERLINE
        Public cbStruct As Integer
        Public dwDestination As Integer
        Public dwSource As Integer
        Public dwLineID As Integer
        Public fdwLine As Integer
        Public dwUser As IntPtr
        Public dwComponentType As Integer
        Public cChannels As Integer
        Public cConnections As Integer
        Public cControls As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szName As String
        Public dwType As Integer
        Public dwDeviceID As Integer
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
    End Structure

    ''' <summary>
    ''' Under ONEBYTYPE the call reads dwControlType; pamxctrl must point to cbmxctrl bytes of
    ''' unmanaged memory that the call fills.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure MIXERLINECONTROLS
        Public cbStruct As Integer
        Public dwLineID As Integer
        Public dwControlType As Integer
        Public cControls As Integer
        Public cbmxctrl As Integer
        Public pamxctrl As IntPtr
    End Structure

    ''' <summary>
    ''' dwControlID is what ValueDetails passes, and lMinimum and lMaximum are the bounds Volume
    ''' scales against; the ByValArray fields let PtrToStructure copy the whole block.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure MIXERCONTROL
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public dwControlType As Integer
        Public fdwControl As Integer
        Public cMultipleItems As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public szName As String
        Public lMinimum As Integer
        Public lMaximum As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public dwReserved() As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)> Public Metrics() As Integer
    End Structure

    ''' <summary>
    ''' hwndOwner stays zero; ValueDetails sets the other fields, and paDetails owns a buffer the
    ''' caller must free.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Public Structure MIXERCONTROLDETAILS
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public cChannels As Integer
        Public hwndOwner As IntPtr
        Public cbDetails As Integer
        Public paDetails As IntPtr
    End Structure

    Private Declare Function mixerGetNumDevs Lib "winmm.dll" () As Integer
    Private Declare Function mixerGetDevCaps Lib "winmm.dll" Alias "mixerGetDevCapsA" (ByVal uMxId As IntPtr, ByRef pmxcaps As MIXERCAPS, ByVal cbmxcaps As Integer) As Integer
    Private Declare Function mixerOpen Lib "winmm.dll" (ByRef phmx As IntPtr, ByVal uMxId As Integer, ByVal dwCallback As IntPtr, ByVal dwInstance As IntPtr, ByVal fdwOpen As Integer) As Integer
    Private Declare Function mixerClose Lib "winmm.dll" (ByVal hmx As IntPtr) As Integer
    Private Declare Function mixerGetLineInfo Lib "winmm.dll" Alias "mixerGetLineInfoA" (ByVal hmxobj As IntPtr, ByRef pmxl As MIXERLINE, ByVal fdwInfo As Integer) As Integer
    Private Declare Function mixerGetLineControls Lib "winmm.dll" Alias "mixerGetLineControlsA" (ByVal hmxobj As IntPtr, ByRef pmxlc As MIXERLINECONTROLS, ByVal fdwControls As Integer) As Integer
    Private Declare Function mixerGetControlDetails Lib "winmm.dll" Alias "mixerGetControlDetailsA" (ByVal hmxobj As IntPtr, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer
    Private Declare Function mixerSetControlDetails Lib "winmm.dll" (ByVal hmxobj As IntPtr, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer

    ''' <summary>
    ''' State shared by OpenMixer and Volume: OpenMixer must run first, or every slot has control ID
    ''' 0 and zero bounds.
    ''' </summary>
    Public uMixerControls(15) As MIXERCONTROL
    ''' <summary>
    ''' Set by mixerOpen and reset to zero by CloseMixer; every call in this module passes it with
    ''' MIXER_OBJECTF_HMIXER.
    ''' </summary>
    Private hMixer As IntPtr

    ''' <summary>
    ''' Fills CardList with the name of each mixer device and returns the highest index.
    ''' </summary>
    Public Function EnumSndDevices(ByRef CardList() As String) As Integer
        Dim Caps As MIXERCAPS
        Dim I As Integer
        ' With no devices this is ReDim CardList(-1), an empty array: the loop does not run and
        ' the function returns -1.
        ReDim CardList(mixerGetNumDevs() - 1)
        For I = 0 To UBound(CardList)
            mixerGetDevCaps(New IntPtr(I), Caps, Marshal.SizeOf(Caps))
            CardList(I) = Caps.szPname
        Next I
        ' The highest index, not the count: two cards give 1.
        Return UBound(CardList)
    End Function

    ''' <summary>
    ''' Opens the card and fills uMixerControls. The lines are SPEAKERS (the destination), LINE,
    ''' MICROPHONE, SYNTHESIZER, COMPACTDISC, WAVEOUT, TELEPHONE and UNDEFINED (sources). A slot
    ''' whose line or control the card lacks keeps an empty szName.
    ''' </summary>
    Public Sub OpenMixer(ByVal Card As Integer)
        Dim LineTypes() As Integer = {&H4, &H1002, &H1003, &H1004, &H1005, &H1008, &H1006, &H1000}
        Dim Line As MIXERLINE
        Dim Controls As MIXERLINECONTROLS
        Dim I As Integer
        ' Releases the handle of a card opened earlier before hMixer is overwritten.
        CloseMixer()
        ' A fresh array, so a slot the new card lacks stays empty instead of keeping the previous
        ' card's control.
        ReDim uMixerControls(15)
        mixerOpen(hMixer, Card, IntPtr.Zero, IntPtr.Zero, 0)
        For I = 0 To 15
            ' Set again on every pass because the previous mixerGetLineInfo call rewrote the
            ' reused structure.
            Line.cbStruct = Marshal.SizeOf(Line)
            Line.dwComponentType = LineTypes(I Mod 8)
            ' Zero means success; when the card has no line of this type, no buffer is allocated
            ' and the slot stays empty.
            If mixerGetLineInfo(hMixer, Line, MIXER_OBJECTF_HMIXER Or MIXER_GETLINEINFOF_COMPONENTTYPE) = 0 Then
                Controls.cbStruct = Marshal.SizeOf(Controls)
                Controls.dwLineID = Line.dwLineID
                ' Slots 0 to 7 take volume controls and slots 8 to 15 take mute controls of the
                ' same line types.
                Controls.dwControlType = If(I < 8, MIXERCONTROL_CONTROLTYPE_VOLUME, MIXERCONTROL_CONTROLTYPE_MUTE)
                Controls.cControls = 1
                Controls.cbmxctrl = Marshal.SizeOf(GetType(MIXERCONTROL))
                ' One buffer per slot; PtrToStructure copies it out, so freeing it right after is
                ' done whether or not the control was found.
                Controls.pamxctrl = Marshal.AllocHGlobal(Controls.cbmxctrl)
                If mixerGetLineControls(hMixer, Controls, MIXER_OBJECTF_HMIXER Or MIXER_GETLINECONTROLSF_ONEBYTYPE) = 0 Then
                    uMixerControls(I) = Marshal.PtrToStructure(Controls.pamxctrl, GetType(MIXERCONTROL))
                End If
                Marshal.FreeHGlobal(Controls.pamxctrl)
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Also runs from OpenMixer before the first open, when hMixer is still zero.
    ''' </summary>
    Public Sub CloseMixer()
        mixerClose(hMixer)
        hMixer = IntPtr.Zero
    End Sub

    ''' <summary>
    ''' The value of the control in Slot, scaled from its bounds to 0 to 100.
    ''' </summary>
    Public Property Volume(ByVal Slot As Integer) As Integer
        Get
            ' ValueDetails allocates a fresh 4-byte buffer, which this getter frees once the value
            ' is read.
            Dim Details As MIXERCONTROLDETAILS = ValueDetails(Slot)
            mixerGetControlDetails(hMixer, Details, MIXER_OBJECTF_HMIXER Or MIXER_GETCONTROLDETAILSF_VALUE)
            With uMixerControls(Slot)
                ' Floating division then CInt rounding: with bounds 0 to 65535 a raw 32768 gives
                ' 32768 * 100 / 65535 ≈ 50.0 → 50; a mute control with bounds 0 to 1 reads 0 or
                ' 100.
                Volume = CInt((Marshal.ReadInt32(Details.paDetails) - .lMinimum) * 100 / (.lMaximum - .lMinimum))
            End With
            Marshal.FreeHGlobal(Details.paDetails)
        End Get
        Set(ByVal Value As Integer)
            Dim Details As MIXERCONTROLDETAILS = ValueDetails(Slot)
            With uMixerControls(Slot)
                ' Inverse of the getter: Value 42 with bounds 0 to 65535 writes CInt(27524.7) =
                ' 27525, and reading back gives 27525 * 100 / 65535 ≈ 42.0 → 42.
                Marshal.WriteInt32(Details.paDetails, CInt(.lMinimum + Value * (.lMaximum - .lMinimum) / 100))
            End With
            mixerSetControlDetails(hMixer, Details, MIXER_OBJECTF_HMIXER Or MIXER_GETCONTROLDETAILSF_VALUE)
            Marshal.FreeHGlobal(Details.paDetails)
        End Set
    End Property

    ''' <summary>
    ''' Details for one channel of the control in Slot, with room for its 32-bit value.
    ''' </summary>
    Private Function ValueDetails(ByVal Slot As Integer) As MIXERCONTROLDETAILS
        ' With cChannels 1 a single value is read or written for the whole control, so cbDetails
        ' and the buffer are both 4 bytes.
        ValueDetails.cbStruct = Marshal.SizeOf(ValueDetails)
        ValueDetails.dwControlID = uMixerControls(Slot).dwControlID
        ValueDetails.cChannels = 1
        ValueDetails.cbDetails = 4
        ValueDetails.paDetails = Marshal.AllocHGlobal(4)
    End Function
End Module
