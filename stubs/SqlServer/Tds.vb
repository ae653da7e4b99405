' Part of the SQL Server stand-in (see Program.vb): TDS tokens written and read, and the column
' types that PostgreSQL's results are sent as.
Friend Class TdsWriter
    Public Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Private ReadOnly data As New MemoryStream

    Sub U8(v As Integer)
        data.WriteByte(CByte(v And &HFF))
    End Sub

    Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub

    Sub U32(v As Long)
        U16(CInt(v And &HFFFF)) : U16(CInt((v >> 16) And &HFFFF))
    End Sub

    Sub Bytes(b As Byte())
        data.Write(b, 0, b.Length)
    End Sub

    Sub BVarChar(s As String)
        U8(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Done(token As Byte, status As Integer, count As Long)
        U8(token) : U16(status) : U16(0) : U32(count And &HFFFFFFFFL) : U32(count >> 32)
    End Sub

    Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        U8(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
        U8(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Sub ErrorToken(number As Integer, severity As Integer, message As String)
        Dim server = "localhost"
        U8(&HAA) : U16(15 + 2 * (message.Length + server.Length))
        U32(number) : U8(1) : U8(severity)
        U16(message.Length) : Bytes(Encoding.Unicode.GetBytes(message))
        BVarChar(server) : BVarChar("")
        U32(1)
    End Sub

    Function ToArray() As Byte()
        Return data.ToArray()
    End Function
End Class

' The parameters of an RPC request; SqlClient sends the pages' values as nvarchar.
Friend Class TdsReader
    Private ReadOnly m As Byte()
    Private pos As Integer

    Sub New(m As Byte(), start As Integer)
        Me.m = m
        pos = start
    End Sub

    ReadOnly Property More As Boolean
        Get
            Return pos < m.Length
        End Get
    End Property

    Function U8() As Integer
        pos += 1
        Return m(pos - 1)
    End Function

    Function U16() As Integer
        Return U8() Or (U8() << 8)
    End Function

    Function Text(chars As Integer) As String
        pos += chars * 2
        Return Encoding.Unicode.GetString(m, pos - chars * 2, chars * 2)
    End Function

    ' A parameter whose value SqlClient left as Nothing comes flagged as "default": not supplied.
    Function Parameter() As (Name As String, Value As Object, Supplied As Boolean)
        Dim name = Text(U8())
        Dim supplied = (U8() And 2) = 0
        Dim type = U8()
        ' This stub reads only nvarchar (0xE7) parameters and answers any other type with an
        ' error. SQL Server accepts parameters of every type.
        If type <> &HE7 Then Throw New NotSupportedException("The stand-in takes nvarchar parameters only (type 0x" & Hex(type) & ").")
        If U16() = &HFFFF Then Throw New NotSupportedException("The stand-in takes no nvarchar(max) parameters.")
        pos += 5
        Dim length = U16()
        Return (name, If(length = &HFFFF, Nothing, Text(length \ 2)), supplied)
    End Function
End Class

' One result column: int, decimal and date go as INTN, DECIMALN and DATEN, all else as nvarchar.
Friend Class TdsColumn
    Private ReadOnly name As String
    Private ReadOnly type As Byte
    Private ReadOnly scale As Integer

    Sub New(name As String, fieldType As Type, dataTypeName As String, values As IEnumerable(Of Object))
        Me.name = name
        If fieldType Is GetType(Integer) Then
            type = &H26
        ElseIf fieldType Is GetType(Decimal) Then
            type = &H6A
            scale = values.OfType(Of Decimal)().Select(Function(d) CInt(d.Scale)).DefaultIfEmpty(0).Max()
        ElseIf dataTypeName = "date" Then
            type = &H28
        Else
            ' Columns of any other type are sent as nvarchar text. SQL Server would send them in
            ' their own types, such as bit or datetime.
            type = &HE7
        End If
    End Sub

    Sub WriteMetadata(w As TdsWriter)
        w.U32(0) : w.U16(1) : w.U8(type)
        Select Case type
            Case &H26 : w.U8(4)
            ' Decimal columns always report precision 38 here, whatever precision the column has
            ' in the database.
            Case &H6A : w.U8(17) : w.U8(38) : w.U8(scale)
            Case &HE7 : w.U16(8000) : w.Bytes(TdsWriter.Collation)
        End Select
        w.BVarChar(name)
    End Sub

    Sub WriteValue(w As TdsWriter, value As Object)
        If value Is DBNull.Value Then
            If type = &HE7 Then w.U16(&HFFFF) Else w.U8(0)
            Return
        End If
        Select Case type
            Case &H26
                w.U8(4) : w.U32(CInt(value))
            Case &H6A
                Dim bits = Decimal.GetBits(CDec(value))
                Dim magnitude = (New BigInteger(CUInt(bits(2) And &HFFFFFFFFL)) << 64) + (New BigInteger(CUInt(bits(1) And &HFFFFFFFFL)) << 32) + New BigInteger(CUInt(bits(0) And &HFFFFFFFFL))
                magnitude *= BigInteger.Pow(10, scale - CDec(value).Scale)
                Dim digits(15) As Byte
                Dim raw = magnitude.ToByteArray()
                Array.Copy(raw, digits, Math.Min(16, raw.Length))
                w.U8(17) : w.U8(If(bits(3) < 0, 0, 1)) : w.Bytes(digits)
            Case &H28
                Dim days = If(TypeOf value Is DateOnly, CType(value, DateOnly).DayNumber, (CDate(value) - Date.MinValue).Days)
                w.U8(3) : w.U8(days) : w.U16(days >> 8)
            Case Else
                Dim bytes = Encoding.Unicode.GetBytes(value.ToString())
                w.U16(bytes.Length) : w.Bytes(bytes)
        End Select
    End Sub
End Class
