' Part of the SQL Server stand-in (see Program.vb): builds the reply tokens of one request and
' sends them in TDS packets.
Public Class TdsWriter
    Private ReadOnly buffer As New MemoryStream
    Private ReadOnly w As New BinaryWriter(buffer)
    ' SQL collation (LCID 1033, sort id 52), sent at login and with every NVARCHAR column.
    Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    ' The server name given at login and in errors.
    Private Const ServerName As String = "SqlServerStandIn"

    Public Sub PreLogin()
        ' Options VERSION, ENCRYPTION, INSTOPT, THREADID, MARS: type, offset and length
        ' (big-endian), then 0xFF; their data follows at offset 26.
        Dim lengths() As Integer = {6, 1, 1, 0, 1}
        Dim offset As Integer = 26
        For token As Integer = 0 To 4
            w.Write(CByte(token))
            w.Write(New Byte() {CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(lengths(token))})
            offset += lengths(token)
        Next
        w.Write(CByte(&HFF))
        ' Version 16.0.0.0, encryption not supported (2), instance 0, MARS off.
        w.Write(New Byte() {16, 0, 0, 0, 0, 0, 2, 0, 0})
    End Sub

    Public Sub LoginAck(ByVal database As String)
        ' ENVCHANGE 1: the database.
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + database.Length * 2))
        w.Write(CByte(1))
        BVarChar(database)
        BVarChar("")
        ' ENVCHANGE 7: the collation.
        w.Write(CByte(&HE3))
        w.Write(CUShort(8))
        w.Write(New Byte() {7, 5})
        w.Write(Collation)
        w.Write(CByte(0))
        ' LOGINACK: interface 1, TDS 7.4, server name and version.
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + ServerName.Length * 2 + 4))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        BVarChar(ServerName)
        w.Write(New Byte() {16, 0, 0, 0})
        Done(&HFD, 0, 0)
    End Sub

    ''' <summary>
    ''' Writes COLMETADATA and a ROW for each row; returns the row count. Column types come from
    ''' the SQLite declared type.
    ''' </summary>
    Public Function Rows(ByVal reader As SqliteDataReader) As Long
        Dim kinds(reader.FieldCount - 1) As String
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            kinds(i) = reader.GetDataTypeName(i).ToLowerInvariant()
            w.Write(0)
            w.Write(CUShort(1))
            Select Case kinds(i)
                Case "uniqueidentifier"
                    w.Write(New Byte() {&H24, 16})
                Case "int"
                    w.Write(New Byte() {&H26, 4})
                Case "bigint"
                    w.Write(New Byte() {&H26, 8})
                Case "float", "real"
                    w.Write(New Byte() {&H6D, 8})
                Case Else
                    kinds(i) = "nvarchar"
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            BVarChar(reader.GetName(i))
        Next

        Dim count As Long = 0
        While reader.Read()
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                Dim isNull As Boolean = reader.IsDBNull(i)
                Select Case kinds(i)
                    Case "nvarchar"
                        If isNull Then
                            w.Write(CUShort(&HFFFF))
                        Else
                            Dim text() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                            w.Write(CUShort(text.Length))
                            w.Write(text)
                        End If
                    Case Else
                        If isNull Then
                            w.Write(CByte(0))
                        ElseIf kinds(i) = "uniqueidentifier" Then
                            w.Write(CByte(16))
                            w.Write(Guid.Parse(reader.GetString(i)).ToByteArray())
                        ElseIf kinds(i) = "int" Then
                            w.Write(CByte(4))
                            w.Write(CInt(reader.GetInt64(i)))
                        ElseIf kinds(i) = "bigint" Then
                            w.Write(CByte(8))
                            w.Write(reader.GetInt64(i))
                        Else
                            w.Write(CByte(8))
                            w.Write(reader.GetDouble(i))
                        End If
                End Select
            Next
            count += 1
        End While
        Return count
    End Function

    Public Sub ErrorToken(ByVal message As String)
        w.Write(CByte(&HAA))
        w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + ServerName.Length * 2 + 1 + 4))
        w.Write(50000)
        w.Write(New Byte() {1, 16})
        w.Write(CUShort(message.Length))
        w.Write(Encoding.Unicode.GetBytes(message))
        BVarChar(ServerName)
        BVarChar("")
        w.Write(1)
    End Sub

    ''' <summary>
    ''' DONE (0xFD), DONEINPROC (0xFF) or DONEPROC (0xFE).
    ''' </summary>
    Public Sub Done(ByVal token As Byte, ByVal status As UShort, ByVal count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(count)
    End Sub

    Public Sub ReturnStatus()
        w.Write(CByte(&H79))
        w.Write(0)
    End Sub

    ''' <summary>
    ''' Sends what was written in reply packets (type 4) of at most 8000 bytes.
    ''' </summary>
    Public Sub Send(ByVal stream As Stream)
        w.Flush()
        Dim data() As Byte = buffer.ToArray()
        Dim pos As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(8000 - 8, data.Length - pos)
            Dim last As Boolean = pos + size >= data.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Array.Copy(data, pos, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            pos += size
            packetId += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Sub BVarChar(ByVal text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub
End Class
