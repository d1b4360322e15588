' Stand-in for the FSUIPC client class, compiled into Object Placer in its place. There is no
' flight simulator here: the simulator's offset area is a text file named by the environment
' variable FSUIPC_SIM, with lines "offset=value" (offset in hex, value a signed 32-bit decimal
' stored little-endian there), "process=<id>" and "widefs=TRUE". Blank and # lines are ignored.
' While that file exists the simulator counts as running. Only the members Form1 calls are here.
Public Class FSUIPC

    Public m_isWideFS As Boolean
    Public m_fsProcessID As Integer

    Private Const ErrNoSim As Integer = 1
    Private Const ErrNotOpen As Integer = 2

    Private isOpen As Boolean
    ' One entry per FSUIPC_Read: offset and size, then the bytes FSUIPC_Process read for it.
    Private requests As New List(Of Integer())
    Private results As New List(Of Byte())

    Public Sub FSUIPC_Initialization()
        FSUIPC_Close()
    End Sub

    Public Function FSUIPC_Open(ByVal dwFSReq As Integer, ByRef dwResult As Integer) As Boolean
        Dim area As Byte() = ReadSim()
        If area Is Nothing Then
            dwResult = ErrNoSim
            Return False
        End If
        isOpen = True
        dwResult = 0
        Return True
    End Function

    Public Sub FSUIPC_Close()
        isOpen = False
        requests.Clear()
        results.Clear()
    End Sub

    Public Function FSUIPC_Read(ByVal dwOffset As Integer, ByVal dwSize As Integer, ByRef token As Integer, ByRef dwResult As Integer) As Boolean
        token = requests.Count
        requests.Add(New Integer() {dwOffset, dwSize})
        results.Add(Nothing)
        dwResult = 0
        Return True
    End Function

    Public Function FSUIPC_Process(ByRef dwResult As Integer) As Boolean
        Dim area As Byte() = Nothing
        If isOpen Then area = ReadSim()
        If area Is Nothing Then
            dwResult = If(isOpen, ErrNoSim, ErrNotOpen)
            Return False
        End If
        For i As Integer = 0 To requests.Count - 1
            Dim data(requests(i)(1) - 1) As Byte
            Array.Copy(area, requests(i)(0), data, 0, data.Length)
            results(i) = data
        Next
        dwResult = 0
        Return True
    End Function

    Public Function FSUIPC_Get(ByVal token As Integer, ByRef result As Integer) As Boolean
        If token < 0 OrElse token >= results.Count OrElse results(token) Is Nothing Then Return False
        result = BitConverter.ToInt32(results(token), 0)
        Return True
    End Function

    ''' <summary>
    ''' Reads the state file into a 64 KiB offset area, or returns Nothing when there is none.
    ''' </summary>
    Private Function ReadSim() As Byte()
        Dim path As String = Environment.GetEnvironmentVariable("FSUIPC_SIM")
        If String.IsNullOrEmpty(path) OrElse Not IO.File.Exists(path) Then Return Nothing
        Dim area(&HFFFF + 3) As Byte
        m_isWideFS = False
        m_fsProcessID = 0
        For Each line As String In IO.File.ReadAllLines(path)
            line = line.Trim()
            If line.Length = 0 OrElse line.StartsWith("#") Then Continue For
            Dim key As String = line.Split("="c)(0).Trim()
            Dim value As String = line.Substring(line.IndexOf("="c) + 1).Trim()
            If key.ToLower() = "process" Then
                m_fsProcessID = Integer.Parse(value)
            ElseIf key.ToLower() = "widefs" Then
                m_isWideFS = (value.ToUpper() = "TRUE")
            Else
                Dim n As Integer = Integer.Parse(value, Globalization.CultureInfo.InvariantCulture)
                For b As Integer = 0 To 3
                    area(Convert.ToInt32(key, 16) + b) = CByte((n >> (8 * b)) And &HFF)
                Next
            End If
        Next
        Return area
    End Function

End Class
