' Stand-in for the controller maker's Quicker library, which can't be had here. It keeps the
' controller's Modbus table in a file that anyone may write to play the controller: the path
' comes from QUICKER_SHARE, else UserShare.dat in the working directory. Modbus No. n is the
' 16-bit little-endian word at byte 2n; a Long or a Float at n takes bytes 2n to 2n+3; a coil
' at n is byte 2n. A number never written reads 0.

Public Class UserShare

    Private Shared Function TablePath() As String
        Dim path As String = Environment.GetEnvironmentVariable("QUICKER_SHARE")
        If String.IsNullOrEmpty(path) Then path = "UserShare.dat"
        Return path
    End Function

    Private Shared Function ReadBytes(ByVal no As UShort, ByVal count As Integer) As Byte()
        Dim data(3) As Byte
        Dim path As String = TablePath()
        If File.Exists(path) Then
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                fs.Seek(2L * no, SeekOrigin.Begin)
                fs.Read(data, 0, count)
            End Using
        End If
        Return data
    End Function

    Private Shared Sub WriteBytes(ByVal no As UShort, ByVal data As Byte(), ByVal count As Integer)
        Using fs As New FileStream(TablePath(), FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
            fs.Seek(2L * no, SeekOrigin.Begin)
            fs.Write(data, 0, count)
        End Using
    End Sub

    Public Shared Sub UserGetReg_Short(ByVal no As UShort, <Out()> ByRef val As Integer)
        val = BitConverter.ToInt16(ReadBytes(no, 2), 0)
    End Sub

    Public Shared Sub UserSetReg_Short(ByVal no As UShort, <Out()> ByRef val As Integer)
        WriteBytes(no, BitConverter.GetBytes(val), 2)
    End Sub

    Public Shared Sub UserGetReg_Long(ByVal no As UShort, <Out()> ByRef val As Integer)
        val = BitConverter.ToInt32(ReadBytes(no, 4), 0)
    End Sub

    Public Shared Sub UserSetReg_Long(ByVal no As UShort, <Out()> ByRef val As Integer)
        WriteBytes(no, BitConverter.GetBytes(val), 4)
    End Sub

    Public Shared Sub UserGetReg_Float(ByVal no As UShort, <Out()> ByRef val As Single)
        val = BitConverter.ToSingle(ReadBytes(no, 4), 0)
    End Sub

    Public Shared Sub UserSetReg_Float(ByVal no As UShort, <Out()> ByRef val As Single)
        WriteBytes(no, BitConverter.GetBytes(val), 4)
    End Sub

    Public Shared Sub UserGetCoil(ByVal no As UShort, <Out()> ByRef val As Byte)
        val = ReadBytes(no, 1)(0)
    End Sub

    Public Shared Sub UserSetCoil(ByVal no As UShort, ByVal val As Byte)
        WriteBytes(no, New Byte() {val}, 1)
    End Sub

End Class
