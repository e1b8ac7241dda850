' STAND-IN: the FSUIPC interface to a running flight simulator, which can't be had on this
' machine. The simulator is its 64 KiB offset space, kept in a plain text file that the
' environment variable FSUIPC_STATE names. Each line holds a hexadecimal offset and the bytes
' stored from there, in hexadecimal; ";" starts a comment. The file existing means the simulator
' is running. Each write that is delivered is printed as one line on standard output.
Public Module fsuipc

    Private Class Request
        Public Token As Integer
        Public Offset As Integer
        Public Size As Integer
        Public Data As Byte()
    End Class

    Private statePath As String
    Private pending As New List(Of Request)
    Private answers As New Dictionary(Of Integer, Byte())
    Private lastToken As Integer

    Public Sub FSUIPC_Initialization()
        statePath = Nothing
        pending.Clear()
        answers.Clear()
    End Sub

    ''' <summary>Opens the link when the state file exists; else errorcode is non-zero.</summary>
    Public Function FSUIPC_Open(ByVal simulator As Integer, ByRef errorcode As Integer) As Boolean
        Dim path As String = Environment.GetEnvironmentVariable("FSUIPC_STATE")
        If String.IsNullOrEmpty(path) OrElse Not IO.File.Exists(path) Then
            errorcode = 2
            Return False
        End If
        statePath = path
        errorcode = 0
        Return True
    End Function

    Public Sub FSUIPC_Close()
        FSUIPC_Initialization()
    End Sub

    Private Function Queue(ByVal offset As Integer, ByVal size As Integer, ByVal data As Byte(), ByRef token As Integer, ByRef result As Integer) As Boolean
        lastToken += 1
        token = lastToken
        pending.Add(New Request With {.Token = token, .Offset = offset, .Size = size, .Data = data})
        result = 0
        Return True
    End Function

    Public Function FSUIPC_Read(ByVal offset As Integer, ByVal size As Integer, ByRef token As Integer, ByRef result As Integer) As Boolean
        Return Queue(offset, size, Nothing, token, result)
    End Function

    Public Function FSUIPC_Write(ByVal offset As Integer, ByVal value As Integer, ByRef token As Integer, ByRef result As Integer) As Boolean
        Return Queue(offset, 4, BitConverter.GetBytes(value), token, result)
    End Function

    ''' <summary>
    ''' Reads the state file afresh, then delivers the queued requests in order: writes are stored
    ''' and printed, reads are answered.
    ''' </summary>
    Public Function FSUIPC_Process(ByRef result As Integer) As Boolean
        If statePath Is Nothing OrElse Not IO.File.Exists(statePath) Then
            pending.Clear()
            result = 2
            Return False
        End If
        Dim memory(&HFFFF) As Byte
        For Each line As String In IO.File.ReadAllLines(statePath)
            Dim fields As String() = line.Split(";"c)(0).Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
            For i As Integer = 1 To fields.Length - 1
                memory(Convert.ToInt32(fields(0), 16) + i - 1) = Convert.ToByte(fields(i), 16)
            Next
        Next
        answers.Clear()
        For Each request As Request In pending
            If request.Data IsNot Nothing Then
                Array.Copy(request.Data, 0, memory, request.Offset, request.Size)
                Console.WriteLine("FSUIPC write &H{0:X4} = &H{1:X}", request.Offset, BitConverter.ToInt32(request.Data, 0))
            Else
                Dim answer(request.Size - 1) As Byte
                Array.Copy(memory, request.Offset, answer, 0, request.Size)
                answers.Add(request.Token, answer)
            End If
        Next
        pending.Clear()
        result = 0
        Return True
    End Function

    Public Function FSUIPC_Get(ByVal token As Integer, ByRef value As Long) As Boolean
        If Not answers.ContainsKey(token) Then Return False
        value = BitConverter.ToInt64(answers(token), 0)
        Return True
    End Function

    Public Function FSUIPC_Get(ByVal token As Integer, ByVal size As Integer, ByRef bytes As Byte()) As Boolean
        If Not answers.ContainsKey(token) Then Return False
        Array.Copy(answers(token), bytes, size)
        Return True
    End Function

End Module
