''' <summary>
''' The parallel port: the tuner's serial word, single pins and reads, through inpout32.dll.
''' </summary>
Module LPT
    Private Declare Function Inp32 Lib "inpout32.dll" (ByVal PortAddress As Short) As Short
    Private Declare Sub Out32 Lib "inpout32.dll" (ByVal PortAddress As Short, ByVal Value As Short)

    ''' <summary>
    ''' The low Digits bits of Value as "0" and "1" characters, most significant bit first.
    ''' </summary>
    Public Function Bin(ByVal Value As Integer, ByVal Digits As Integer) As String
        Dim I As Integer
        Bin = ""
        For I = Digits - 1 To 0 Step -1
            Bin = Bin & CStr((Value >> I) And 1)
        Next I
    End Function

    ''' <summary>
    ''' Clocks Word(0) to Word(23) out on pins CE, DATA and CL (bit numbers 0 to 7). CE stays high
    ''' for the transfer and the chip takes DATA on CL's rising edge. POW is the power pin, or -1
    ''' for none, and is high in every byte. DelayBit ms pass after each byte.
    ''' </summary>
    Public Sub WriteLPT(ByVal Word() As Short, ByVal Port As Integer, ByVal DelayBit As Integer, ByVal CE As Short, ByVal DATA As Short, ByVal CL As Short, ByVal POW As Integer)
        Dim I As Integer
        Dim Power As Integer
        Dim Bits As Integer
        If POW >= 0 Then Power = 1 << POW
        For I = 0 To 23
            Bits = Power Or (1 << CE) Or (Word(I) << DATA)
            WriteLPTNew(Port, Bits)
            System.Threading.Thread.Sleep(DelayBit)
            WriteLPTNew(Port, Bits Or (1 << CL))
            System.Threading.Thread.Sleep(DelayBit)
        Next I
        WriteLPTNew(Port, Power)
        System.Threading.Thread.Sleep(DelayBit)
    End Sub

    Public Sub WriteLPTNew(ByVal Port As Integer, ByVal Data As Integer)
        Out32(CShort(Port), CShort(Data))
    End Sub

    Public Function ReadLPT(ByVal Port As Integer) As Integer
        Return Inp32(CShort(Port))
    End Function
End Module
