''' <summary>
''' The receipt printer: its port, and the ESC/POS commands sent to it.
''' </summary>
Module modPrinter

    Private ReadOnly ESC As String = ChrW(27)
    Private ReadOnly GS As String = ChrW(29)

    ''' <summary>
    ''' Opens the port that psName names: a serial port COMn at piBaud with handshake piHandshake,
    ''' anything else as a port or device path written raw, such as /dev/usb/lp0. A port that
    ''' cannot be opened raises CommException.
    ''' </summary>
    Public Sub EP_Open(ByVal psName As String, ByRef phPrinter As IntPtr, ByVal piBaud As Integer, ByVal piHandshake As Integer)
        On Error GoTo L1

        Dim port As IDisposable
        If UCase(psName) Like "COM#*" Then
            Dim sp As New IO.Ports.SerialPort(psName, piBaud)
            sp.Handshake = CType(piHandshake, IO.Ports.Handshake)
            sp.Open()
            port = sp
        Else
            port = New IO.FileStream(psName, IO.FileMode.Create, IO.FileAccess.Write)
        End If
        phPrinter = Runtime.InteropServices.GCHandle.ToIntPtr(Runtime.InteropServices.GCHandle.Alloc(port))
        Exit Sub

L1:
        Throw New CommException(_T("無法開啟印表機:", "") & psName & " " & Err.Description)
    End Sub

    ''' <summary>
    ''' Writes the text: characters below 256 as the bytes they are (the commands), others in the
    ''' printer's Big5 code page.
    ''' </summary>
    Public Sub EP_Put(ByVal psName As String, ByVal phPrinter As IntPtr, ByVal psText As String)
        Dim vBytes As New List(Of Byte)
        Dim big5 As Text.Encoding = Text.Encoding.GetEncoding(950)
        For Each c As Char In psText
            If AscW(c) < 256 Then
                vBytes.Add(CByte(AscW(c)))
            Else
                vBytes.AddRange(big5.GetBytes(c))
            End If
        Next
        Dim port As Object = Runtime.InteropServices.GCHandle.FromIntPtr(phPrinter).Target
        If TypeOf port Is IO.Ports.SerialPort Then
            CType(port, IO.Ports.SerialPort).Write(vBytes.ToArray(), 0, vBytes.Count)
        Else
            CType(port, IO.Stream).Write(vBytes.ToArray(), 0, vBytes.Count)
        End If
    End Sub

    ''' <summary>
    ''' Closes the port; a port that was never opened has nothing to close.
    ''' </summary>
    Public Sub EP_Close(ByVal psName As String, ByRef phPrinter As IntPtr)
        If phPrinter = IntPtr.Zero Then Exit Sub
        Dim h As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(phPrinter)
        CType(h.Target, IDisposable).Dispose()
        h.Free()
        phPrinter = IntPtr.Zero
    End Sub

    ''' <summary>ESC @: initialise the printer.</summary>
    Public Function BCMD_Reset() As String
        Return ESC & "@"
    End Function

    ''' <summary>ESC a n: 0 left, 1 centre, 2 right.</summary>
    Public Function BCMD_SetAlign(ByVal n As Integer) As String
        Return ESC & "a" & ChrW(n)
    End Function

    ''' <summary>Double height and double width.</summary>
    Public Function BCMD_SetDHDW() As String
        Return BCMD_SetSHSW(1, 1)
    End Function

    ''' <summary>GS ! n: character height and width, each 0 for normal size, 1 for double.</summary>
    Public Function BCMD_SetSHSW(ByVal h As Integer, ByVal w As Integer) As String
        Return GS & "!" & ChrW(w * 16 + h)
    End Function

    ''' <summary>
    ''' GS ( k: QR code model 2, module size piSize, error correction M, store psData, print it.
    ''' </summary>
    Public Function BCMD_QRCode(ByVal psData As String, ByVal piSize As Integer) As String
        Dim k As String = GS & "(k"
        Dim n As Integer = psData.Length + 3
        Return k & ChrW(4) & ChrW(0) & "1A2" & ChrW(0) &
               k & ChrW(3) & ChrW(0) & "1C" & ChrW(piSize) &
               k & ChrW(3) & ChrW(0) & "1E1" &
               k & ChrW(n Mod 256) & ChrW(n \ 256) & "1P0" & psData &
               k & ChrW(3) & ChrW(0) & "1Q0"
    End Function

    ''' <summary>GS V 66 0: feed to the cutter and cut.</summary>
    Public Function BCMD_CutV() As String
        Return GS & "V" & ChrW(66) & ChrW(0)
    End Function

End Module
