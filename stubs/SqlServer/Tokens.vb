' Part of the SQL Server stand-in: the tokens of a server's answer (MS-TDS 2.2.7), written into one
' message body.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Text

''' <summary>
''' Appends the tokens of a server reply to one in-memory buffer, in the order the public methods
''' are called; ToArray returns everything written so far as the message body.
''' </summary>
Public Class Tokens
    Private ReadOnly Body As New MemoryStream
    Private ReadOnly Writer As New BinaryWriter(Body, Encoding.Unicode)
    ' Latin1_General_CI_AS
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Function ToArray() As Byte()
        Return Body.ToArray()
    End Function

    ''' <summary>The PRELOGIN answer: version, encryption not supported, no instance, no MARS.</summary>
    Public Sub PreLogin()
        Dim options = {New Byte() {0, 12, 0, 15, 160, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, 0}}
        Dim offset = options.Length * 5 + 1
        For Each o In options
            Writer.Write(o(0))
            WriteBigEndian(offset)
            WriteBigEndian(o.Length - 1)
            offset += o.Length - 1
        Next
        Writer.Write(CByte(&HFF))
        For Each o In options
            Writer.Write(o, 1, o.Length - 1)
        Next
    End Sub

    ''' <summary>The LOGIN7 answer: database, collation and packet size changes, LOGINACK, DONE.</summary>
    Public Sub LoginAck()
        ' This stub always reports a switch to database research and a packet size of 4096,
        ' whatever the login asked for, where a real SQL Server reports the database and size the
        ' login actually gets.
        EnvChange(1, BVarChar("research"), BVarChar("master"))
        EnvChange(7, {CByte(5)}.Concat(Collation).ToArray(), {CByte(0)})
        EnvChange(4, BVarChar("4096"), BVarChar("4096"))
        Dim name = BVarChar("Microsoft SQL Server")
        Writer.Write(CByte(&HAD))
        Writer.Write(CUShort(1 + 4 + name.Length + 4))
        Writer.Write(CByte(1))
        Writer.Write(New Byte() {&H74, 0, 0, 4})
        Writer.Write(name)
        Writer.Write(New Byte() {12, 0, 15, 160})
        Done(0, 0, 0)
    End Sub

    Private Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Writer.Write(CByte(&HE3))
        Writer.Write(CUShort(1 + newValue.Length + oldValue.Length))
        Writer.Write(type)
        Writer.Write(newValue)
        Writer.Write(oldValue)
    End Sub

    ''' <summary>COLMETADATA, then a ROW token for each row.</summary>
    Public Sub Rows(result As Result)
        Writer.Write(CByte(&H81))
        Writer.Write(CUShort(result.Columns.Count))
        For Each column In result.Columns
            Writer.Write(0UI)
            Writer.Write(CUShort(1))
            Select Case column.Type
                Case ColumnType.Int : Writer.Write(New Byte() {&H26, 4})
                Case ColumnType.BigInt : Writer.Write(New Byte() {&H26, 8})
                Case ColumnType.Decimal : Writer.Write(New Byte() {&H6A, 17, 38, Result.Scale})
                Case ColumnType.DateTime : Writer.Write(New Byte() {&H6F, 8})
                Case Else
                    Writer.Write(CByte(&HE7))
                    Writer.Write(CUShort(8000))
                    Writer.Write(Collation)
            End Select
            Writer.Write(BVarChar(column.Name))
        Next
        For Each row In result.Rows
            Writer.Write(CByte(&HD1))
            For i = 0 To row.Length - 1
                WriteValue(result.Columns(i).Type, row(i))
            Next
        Next
    End Sub

    Private Sub WriteValue(type As ColumnType, value As Object)
        Dim missing = value Is Nothing OrElse TypeOf value Is DBNull
        Select Case type
            Case ColumnType.Int, ColumnType.BigInt, ColumnType.Decimal, ColumnType.DateTime
                If missing Then
                    Writer.Write(CByte(0))
                    Return
                End If
        End Select
        Select Case type
            Case ColumnType.Int
                Writer.Write(CByte(4))
                Writer.Write(Convert.ToInt32(value))
            Case ColumnType.BigInt
                Writer.Write(CByte(8))
                Writer.Write(Convert.ToInt64(value))
            Case ColumnType.Decimal
                Dim scaled = Math.Round(Convert.ToDecimal(value) * CDec(Math.Pow(10, Result.Scale)))
                Writer.Write(CByte(17))
                Writer.Write(If(scaled < 0, CByte(0), CByte(1)))
                Dim bits = Decimal.GetBits(Math.Abs(scaled))
                Writer.Write(bits(0))
                Writer.Write(bits(1))
                Writer.Write(bits(2))
                Writer.Write(0)
            Case ColumnType.DateTime
                Dim moment = CDate(value)
                Writer.Write(CByte(8))
                Writer.Write(CInt((moment.Date - New DateTime(1900, 1, 1)).TotalDays))
                Writer.Write(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3)))
            Case Else
                If missing Then
                    Writer.Write(&HFFFFUS)
                Else
                    Dim text = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                    Writer.Write(CUShort(text.Length))
                    Writer.Write(text)
                End If
        End Select
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEINPROC (&amp;HFF) or DONEPROC (&amp;HFE).</summary>
    Public Sub Done(status As UShort, command As UShort, count As Long, Optional token As Byte = &HFD)
        Writer.Write(token)
        Writer.Write(status)
        Writer.Write(command)
        Writer.Write(count)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        Writer.Write(CByte(&H79))
        Writer.Write(value)
    End Sub

    ''' <summary>An ERROR token of class 16, which the client raises as SqlException.</summary>
    Public Sub ErrorMessage(text As String)
        Dim server = BVarChar("127.0.0.1")
        Dim message = Encoding.Unicode.GetBytes(text)
        Writer.Write(CByte(&HAA))
        Writer.Write(CUShort(4 + 1 + 1 + 2 + message.Length + server.Length + 1 + 4))
        Writer.Write(50000)
        Writer.Write(CByte(1))
        Writer.Write(CByte(16))
        Writer.Write(CUShort(text.Length))
        Writer.Write(message)
        Writer.Write(server)
        Writer.Write(CByte(0))
        Writer.Write(1)
    End Sub

    Private Shared Function BVarChar(text As String) As Byte()
        Return {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function

    Private Sub WriteBigEndian(value As Integer)
        Writer.Write(CByte(value >> 8))
        Writer.Write(CByte(value And &HFF))
    End Sub
End Class
