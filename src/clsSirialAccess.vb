''' <summary>
''' Sends text over a Windows serial port by calling kernel32 directly, in two ways. The module's
''' sirialOut does everything in one call: it opens the named port, applies the baud rate, byte
''' size, parity and stop bits plus fixed timeouts, writes the whole string in code page 1252, and
''' closes the handle. It reports failures by throwing CommException and then catching it itself.
''' clsSirialApi2 spreads the same steps across calls: Connect opens and configures the port and
''' stores the handle, Send and Read use that handle, and Close releases it, so Connect must succeed
''' before the others. Each side declares its own copies of the DCB and COMMTIMEOUTS layouts and API
''' functions.
''' </summary>
Friend Class CommException
    Inherits ApplicationException

    ' Create a new CommException with the specified Reason
    Public Sub New(ByVal Reason As String)
        ' Reason becomes the exception's Message, which is what sirialOut's catch block prints to
        ' the console.
        MyBase.New(Reason)
    End Sub
End Class

Module ModuleApi
    ''' <summary>
    ''' ORed with GENERIC_WRITE into &amp;HC0000000 so that CreateFile returns a handle usable for
    ''' both reading and writing.
    ''' </summary>
    Public Const GENERIC_READ As Integer = &H80000000  ' Generic read access
    Public Const GENERIC_WRITE As Integer = &H40000000 ' Generic write access
    ''' <summary>
    ''' With OPEN_EXISTING, CreateFile fails rather than creating anything when the named port does
    ''' not exist.
    ''' </summary>
    Public Const OPEN_EXISTING As Integer = 3          ' Open existing resource
    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80 ' File attributes

    ' Serial port parity and stop bit settings
    Public Const NOPARITY As Integer = 0
    ''' <summary>
    ''' These are codes for the DCB Parity and StopBits fields, not counts: 0 means no parity, and 0
    ''' means one stop bit.
    ''' </summary>
    Public Const ONESTOPBIT As Integer = 0

    ' Win32 API Declarations
    Declare Auto Function CreateFile Lib "kernel32.dll" (ByVal lpFileName As String, ByVal dwDesiredAccess As _
    Int32, ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As _
    Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As IntPtr

    ' Internal Windows structure declaration for Communication state
    Public Structure DCB
        ''' <summary>
        ''' Field order and widths must match the Win32 DCB because the structure is marshaled ByRef
        ''' to GetCommState and SetCommState. fBitFields packs all the single-bit flags into one
        ''' Integer.
        ''' </summary>
        Public DCBlength As Integer
        Public BaudRate As Integer
        Public fBitFields As Integer
        Public wReserved As Short
        Public XonLim As Short
        Public XoffLim As Short
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Byte
        Public XoffChar As Byte
        Public ErrorChar As Byte
        Public EofChar As Byte
        Public EvtChar As Byte
        Public wReserved1 As Short
    End Structure

    ''' <summary>
    ''' GetCommState fills the DCB with the port's current settings, so callers can overwrite only
    ''' the fields they care about and keep the rest.
    ''' </summary>
    Declare Auto Function GetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean
    Declare Auto Function SetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean

    ' Internal Windows structure declaration for COMMTIMEOUTS
    Public Structure COMMTIMEOUTS
        ''' <summary>
        ''' Values are in milliseconds. A read's total limit is ReadTotalTimeoutMultiplier times the
        ''' bytes requested plus ReadTotalTimeoutConstant, and writes use the Write pair the same
        ''' way.
        ''' </summary>
        Public ReadIntervalTimeout As Integer
        Public ReadTotalTimeoutMultiplier As Integer
        Public ReadTotalTimeoutConstant As Integer
        Public WriteTotalTimeoutMultiplier As Integer
        Public WriteTotalTimeoutConstant As Integer
    End Structure

    Declare Auto Function GetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean
    Declare Auto Function SetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean
    Declare Auto Function WriteFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As IntPtr) As Boolean
    Declare Auto Function ReadFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As IntPtr) As Boolean
    Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' Opens, configures, writes and closes within one call, so the port is held only while the
    ''' call runs. getParity and getStopBits take the DCB codes, for example 0 for no parity.
    ''' Nothing is returned and no exception escapes, so a caller learns of a failure only from the
    ''' message boxes and console output.
    ''' </summary>
    Public Sub sirialOut(ByVal comNo As String, ByVal outStr As String, ByVal getBaudRate As Integer, ByVal getParity As Byte, ByVal getByteSize As Byte, ByVal getStopBits As Byte)


        Dim ret As Boolean
        Dim Encoder As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
        ' Code page 1252 is single-byte, so each character of outStr becomes one byte in buffer.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
        Dim buffer() As Byte = enc.GetBytes(outStr)
        Dim nobw As Integer

        Dim hSerialPort As IntPtr
        Dim timeouts As COMMTIMEOUTS

        Try
            ' Open a handle to the serial port.
            Console.WriteLine("Accessing the COM1 serial port")
            ' Share mode 0 opens the port exclusively, so this call fails while any other handle,
            ' including an open clsSirialApi2 connection, holds the same port.
            hSerialPort = CreateFile(comNo, GENERIC_READ Or GENERIC_WRITE, 0, IntPtr.Zero, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)
            ' CreateFile signals failure with the handle value -1. The CommException thrown here
            ' is caught below, so control jumps to the Catch and then the Finally block.
            If hSerialPort.ToInt32() = -1 Then
                MsgBox("ポート" & vbCrLf & comNo & "を開けません", MsgBoxStyle.Critical, "通信エラー")
                Throw New CommException("Unable to obtain a handle to the COM1 port")
            End If

            ' Retrieve the current control settings, change the baud rate to 
            ' one that is used by the intended receiver of our message.
            Dim dcbSerialParams As DCB
            ' The current settings must be read first because SetCommState writes back the entire
            ' structure, not just the four changed fields.
            ret = GetCommState(hSerialPort, dcbSerialParams)
            If Not ret Then
                Throw New CommException("Unable to retrieve the current control settings")
            End If
            dcbSerialParams.BaudRate = getBaudRate
            dcbSerialParams.ByteSize = getByteSize
            dcbSerialParams.Parity = getParity
            dcbSerialParams.StopBits = getStopBits
            ret = SetCommState(hSerialPort, dcbSerialParams)
            If Not ret Then
                Throw New CommException("Unable to reconfigure COM1")
            End If

            ' Retrieve the current time-out settings.
            ' Set the new time-out settings for the port and write them to the port.
            ret = GetCommTimeouts(hSerialPort, timeouts)
            If Not ret Then
                Throw New CommException("Unable to retrieve current time-out settings")
            End If
            ' change the COMMTIMEOUTS structure settings
            timeouts.ReadIntervalTimeout = 1000
            ' Worked example: a 10-byte string may take up to 500 × 10 + 1000 = 6000 ms before
            ' WriteFile gives up.
            timeouts.ReadTotalTimeoutConstant = 1000
            timeouts.ReadTotalTimeoutMultiplier = 500
            timeouts.WriteTotalTimeoutConstant = 1000
            timeouts.WriteTotalTimeoutMultiplier = 500
            ret = SetCommTimeouts(hSerialPort, timeouts)
            If Not ret Then
                MsgBox("タイムアウトしました" & vbCrLf, MsgBoxStyle.Critical, "通信エラー")
                Throw New CommException("Unable to reconfigure the time-out settings")
            End If

            ' At this point, the COM port is prepared to send data. Do it.
            Console.WriteLine("Writing the following data to " & comNo & ": " & outStr)
            ' With no OVERLAPPED structure the write is synchronous, returning once the bytes are
            ' sent or the write timeout expires. nobw receives the count, but only ret decides
            ' success.
            ret = WriteFile(hSerialPort, buffer, buffer.Length, nobw, IntPtr.Zero)
            If Not ret Then
                MsgBox("通信条件が不正です" & vbCrLf, MsgBoxStyle.Critical, "通信エラー")
                Throw New CommException("Unable to write to COM1")
            End If
        Catch ex As Exception
            ' Catch all exceptions here and print the details.
            Console.WriteLine(ex.Message)
        Finally
            ' Note that you must release the handle to the serial port after you are finished
            ' using it. If you do not release the handle, your application and others that wish to
            ' access the serial port will be forced to reboot in order to gain access to said port.
            ret = CloseHandle(hSerialPort)
            ' Runs on every path. A failed close is only reported, not retried or rethrown.
            If Not ret Then
                MsgBox("通信ポートをクローズできません" & vbCrLf, MsgBoxStyle.Critical, "通信エラー")
                Console.WriteLine("Unable to release handle to COM1")
            End If
        End Try

    End Sub

End Module
''' <summary>
''' Keeps one port handle per instance across calls: Connect stores it in hSerialPort, and Send,
''' Read and Close all act on it. Its Private declarations are independent of ModuleApi's.
''' </summary>
Public Class clsSirialApi2
    ' for communication COM port
    Private Structure DCB

        Public DCBlength As Integer

        Public BaudRate As Integer

        Public fBitFields As Integer

        Public wReserved As Short

        Public XonLim As Short

        Public XoffLim As Short

        Public ByteSize As Byte

        Public Parity As Byte

        Public StopBits As Byte

        Public XonChar As Byte

        Public XoffChar As Byte

        Public ErrorChar As Byte

        Public EofChar As Byte

        Public EvtChar As Byte

        Public wReserved1 As Short

    End Structure

    Private Structure COMMTIMEOUTS

        Public ReadIntervalTimeout As Integer

        Public ReadTotalTimeoutMultiplier As Integer

        Public ReadTotalTimeoutConstant As Integer

        Public WriteTotalTimeoutMultiplier As Integer

        Public WriteTotalTimeoutConstant As Integer

    End Structure
    Dim oEncoder As New System.Text.ASCIIEncoding()
    ''' <summary>
    ''' Encoding.Default is the system ANSI code page, used by both Send and Read so outgoing and
    ''' incoming bytes share one mapping.
    ''' </summary>
    Dim oEnc As System.Text.Encoding = System.Text.Encoding.Default
    ''' <summary>
    ''' Parity codes for Connect's Parity argument: 0 is none, 1 is odd, 2 is even.
    ''' </summary>
    Public Const NOPARITY As Integer = 0

    Public Const EVENPARITY As Integer = 2

    Public Const ODDPARITY As Integer = 1

    ''' <summary>
    ''' StopBit codes: 0 is one stop bit, 1 is one and a half, 2 is two.
    ''' </summary>
    Public Const ONESTOPBIT As Integer = 0

    Public Const ONE5STOPBITS As Integer = 1

    Public Const TWOSTOPBITS As Integer = 2

    Private Const GENERIC_READ As Int32 = &H80000000

    Private Const GENERIC_WRITE As Int32 = &H40000000

    Private Const OPEN_EXISTING As Int32 = 3

    Private Const FILE_ATTRIBUTE_NORMAL As Int32 = &H80


    Private Declare Auto Function CreateFile Lib "kernel32.dll" (ByVal lpFileName As String, ByVal dwDesiredAccess As _
    Int32, ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As _
    Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As IntPtr


    Private Declare Auto Function GetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean


    Private Declare Auto Function SetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean


    Private Declare Auto Function GetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, _
    ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean

    Private Declare Auto Function SetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, _
    ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean

    Private Declare Auto Function WriteFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, _
    ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, _
    ByVal lpOverlapped As IntPtr) As Boolean

    Private Declare Auto Function ReadFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, _
    ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, _
    ByVal lpOverlapped As IntPtr) As Boolean

    Private Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean

    Private Declare Auto Function ClearCommError Lib "kernel32.dll" (ByVal hFile As Int32, _
    ByVal lpErrors As Int32, ByVal l As Int32) As Int32

    ''' <summary>
    ''' Handle from the last Connect. It is zero until Connect runs and keeps its value after Close,
    ''' so it does not show whether the port is open.
    ''' </summary>
    Dim hSerialPort As IntPtr

    ''' <summary>
    ''' Shorthand for COM1 at 9600 baud, 8 data bits, no parity, one stop bit.
    ''' </summary>
    Public Function Connect() As Boolean

        ' The defaults are 9600 baud, 8 data bits, no parity and one stop bit.
        Return Connect("COM1", 9600, 8, NOPARITY, ONESTOPBIT)

    End Function

    Public Function Connect(ByVal PortNum As String) As Boolean

        Return Connect(PortNum, 9600, 8, NOPARITY, ONESTOPBIT)

    End Function

    ''' <summary>
    ''' Any failing step returns False, and hSerialPort keeps whatever handle was opened so far.
    ''' Close is the only method that releases it, and calling Connect again overwrites it.
    ''' </summary>
    Public Function Connect(ByVal PortNum As String, ByVal BaudRate As Integer, ByVal ByteSize As Integer, _
    ByVal Parity As Integer, ByVal StopBit As Integer) As Boolean

        hSerialPort = CreateFile(PortNum, GENERIC_READ Or GENERIC_WRITE, 0, IntPtr.Zero, _
        OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)

        ' -1 is CreateFile's failure value; in that case no settings are touched.
        If hSerialPort.ToInt32() = -1 Then Return False

        Dim dcbSerialParams As DCB

        If Not GetCommState(hSerialPort, dcbSerialParams) Then

            Return False

        Else

            dcbSerialParams.BaudRate = BaudRate

            ' ByteSize, Parity and StopBit arrive as Integer and are narrowed to Byte, so a value
            ' above 255 raises an OverflowException instead of returning False.
            dcbSerialParams.ByteSize = ByteSize

            dcbSerialParams.Parity = Parity

            dcbSerialParams.StopBits = StopBit

            If Not SetCommState(hSerialPort, dcbSerialParams) Then

                Return False

            Else

                Dim timeouts As COMMTIMEOUTS

                If Not GetCommTimeouts(hSerialPort, timeouts) Then

                    Return False

                Else

                    ' Same timeouts as sirialOut. For a full 1024-byte Read the limit is 500 ×
                    ' 1024 + 1000 = 513000 ms, but a gap of more than 1000 ms between two bytes
                    ' ends the read sooner.
                    timeouts.ReadIntervalTimeout = 1000

                    timeouts.ReadTotalTimeoutConstant = 1000

                    timeouts.ReadTotalTimeoutMultiplier = 500

                    timeouts.WriteTotalTimeoutConstant = 1000

                    timeouts.WriteTotalTimeoutMultiplier = 500

                    If Not SetCommTimeouts(hSerialPort, timeouts) Then

                        Return False

                    Else

                        Return True

                    End If

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Synchronized locks on the instance, so Send, Read and Close never overlap on one object;
    ''' Connect takes no such lock. strSend is ByRef but is not changed.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Function Send(ByRef strSend As String) As Boolean

        Dim buffer() As Byte = oEnc.GetBytes(strSend)

        Dim nobw As Integer


        ' Success is judged only by WriteFile's result; the count in nobw is not compared with
        ' buffer.Length.
        If Not WriteFile(hSerialPort, buffer, buffer.Length, nobw, IntPtr.Zero) Then

            Return False

        Else

            Return True

        End If

    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Function Read(ByRef str As String) As Boolean

        Dim nNoBytesRead As Integer

        ' At most 1024 bytes are requested per call, so longer replies need repeated Read calls.
        Dim nBufferSize As Integer = 1024

        Dim sBuffer(1024) As Byte

        ' When a timeout expires, ReadFile still reports success with fewer bytes, so True may
        ' come with an empty str if nothing arrived.
        If ReadFile(hSerialPort, sBuffer, nBufferSize, nNoBytesRead, IntPtr.Zero) Then

            ' Only the nNoBytesRead bytes that arrived are decoded.
            str = oEnc.GetString(sBuffer, 0, nNoBytesRead)

            Return True

        Else

            ' On failure str is cleared so that the caller never sees a stale value.
            str = ""

            Return False

        End If

    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Function Close() As Boolean

        ' hSerialPort keeps the released value afterwards, so Connect must run again before Send
        ' or Read.
        Return CloseHandle(hSerialPort)

    End Function

End Class
