' Stand-in for Microsoft SQL Server (a server that can't be had here). It speaks the subset of the
' TDS 7.4 protocol that the program's SqlClient uses: PRELOGIN (no encryption), LOGIN7, SQL batches
' and sp_executesql calls, answered with column metadata, rows, DONE and ERROR tokens. The
' statements run on the research database, loaded into SQLite from db/research.sql at start.
' Usage: SqlServer.exe db/research.sql [port]   (port 1433 by default, on 127.0.0.1 only)
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module Program

    Private Const PacketSize As Integer = 4096
    Private Db As Database

    Public Sub Main(args As String())
        Db = New Database(File.ReadAllText(args(0)))
        Dim port = If(args.Length > 1, Integer.Parse(args(1)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    ''' <summary>Answers one connection's messages until the client closes it.</summary>
    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Dim answer As New Tokens
                    Select Case type
                        Case &H12 : answer.PreLogin()
                        Case &H10 : answer.LoginAck()
                        Case &H1
                            Dim textStart = AllHeadersLength(message)
                            Run(answer, Encoding.Unicode.GetString(message, textStart, message.Length - textStart), New Dictionary(Of String, Object), False)
                        Case &H3 : RunRpc(answer, message)
                        Case Else : answer.Done(&H20, 0, 0)
                    End Select
                    WriteMessage(stream, answer.ToArray())
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>Joins the packets of one message; Nothing when the connection has ended.</summary>
    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(stream, header, 8) Then Return Nothing
            type = header(0)
            Dim length = header(2) * 256 + header(3) - 8
            Dim part(length - 1) As Byte
            If Not ReadFully(stream, part, length) Then Return Nothing
            body.Write(part, 0, length)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(stream As Stream, buffer As Byte(), count As Integer) As Boolean
        Dim done = 0
        While done < count
            Dim n = stream.Read(buffer, done, count - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a tabular result message (type 4) in packets of at most PacketSize bytes.</summary>
    Private Sub WriteMessage(stream As Stream, body As Byte())
        Dim offset = 0, id = 1
        Do
            Dim length = Math.Min(PacketSize - 8, body.Length - offset)
            Dim last = offset + length = body.Length
            Dim packet(length + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((length + 8) >> 8)
            packet(3) = CByte((length + 8) And &HFF)
            packet(6) = CByte(id And &HFF)
            Array.Copy(body, offset, packet, 8, length)
            stream.Write(packet, 0, packet.Length)
            offset += length
            id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Function AllHeadersLength(message As Byte()) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    ''' <summary>An RPC request: sp_executesql (statement, parameter list, then the parameters).</summary>
    Private Sub RunRpc(answer As Tokens, message As Byte())
        Dim reader As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
        reader.BaseStream.Position = AllHeadersLength(message)
        Dim nameLength = reader.ReadUInt16()
        If nameLength = &HFFFF Then
            reader.ReadUInt16()
        Else
            reader.ReadBytes(nameLength * 2)
        End If
        reader.ReadUInt16()
        Dim values As New List(Of Object)
        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While reader.BaseStream.Position < message.Length
            Dim name = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2))
            reader.ReadByte()
            Dim value = ReadParameterValue(reader)
            If values.Count >= 2 AndAlso name <> "" Then parameters(name) = value
            values.Add(value)
        End While
        Run(answer, CStr(values(0)), parameters, True)
    End Sub

    ''' <summary>Reads one parameter's TYPE_INFO and value (MS-TDS 2.2.5.4 and 2.2.5.5): the program sends text only.</summary>
    Private Function ReadParameterValue(reader As BinaryReader) As Object
        Dim type = reader.ReadByte()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' nvarchar, nchar, varchar, char
                Dim maxLength = reader.ReadUInt16()
                reader.ReadBytes(5)
                Dim data As Byte()
                If maxLength = &HFFFF Then
                    data = ReadPlp(reader)
                Else
                    Dim length = reader.ReadUInt16()
                    data = If(length = &HFFFF, Nothing, reader.ReadBytes(length))
                End If
                If data Is Nothing Then Return DBNull.Value
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(data), Encoding.Default.GetString(data))
            Case &H63, &H23 ' ntext, text
                reader.ReadInt32()
                reader.ReadBytes(5)
                Dim length = reader.ReadInt32()
                If length = -1 Then Return DBNull.Value
                Dim data = reader.ReadBytes(length)
                Return If(type = &H63, Encoding.Unicode.GetString(data), Encoding.Default.GetString(data))
            Case Else
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Select
    End Function

    ''' <summary>A partially length-prefixed value: total length, then chunks up to a zero chunk.</summary>
    Private Function ReadPlp(reader As BinaryReader) As Byte()
        If reader.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim data As New MemoryStream
        Do
            Dim chunk = reader.ReadInt32()
            If chunk = 0 Then Return data.ToArray()
            data.Write(reader.ReadBytes(chunk), 0, chunk)
        Loop
    End Function

    ''' <summary>Runs one statement and writes its rows, or its error, as tokens.</summary>
    Private Sub Run(answer As Tokens, sql As String, parameters As Dictionary(Of String, Object), rpc As Boolean)
        Dim status As UShort = 0
        Try
            Dim result = Db.Execute(sql, parameters)
            If result.Columns.Count > 0 Then answer.Rows(result)
            If rpc Then
                answer.Done(&H10, &HC1, result.Rows.Count, &HFF)
            Else
                answer.Done(&H10, &HC1, result.Rows.Count)
            End If
        Catch ex As Exception
            Console.Error.WriteLine("error: " & ex.Message & " in: " & sql)
            answer.ErrorMessage(ex.Message)
            status = 2
            If Not rpc Then answer.Done(2, 0, 0)
        End Try
        If rpc Then
            answer.ReturnStatus(0)
            answer.Done(status, &HE0, 0, &HFE)
        End If
    End Sub
End Module
