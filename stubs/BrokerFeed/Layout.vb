' Writes a structure in the byte layout Marshal.StructureToPtr gives it on .NET Framework: fields in
' order, each aligned to its size (at most the Pack), a Date as an OLE date (Double), a Boolean as a
' 4-byte BOOL unless marked I1/U1. Used for the structures holding a Date (ClientLoginResponse,
' OrderEntryRequest), which Mono refuses to marshal.
Imports System.Reflection

Public Class Layout
    Public Shared Function Bytes(ByVal o As Object) As Byte()
        Dim b(Size(o.GetType).Key - 1) As Byte
        Write(o, o.GetType, b, 0)
        Return b
    End Function

    Private Shared Function Fields(ByVal t As Type) As FieldInfo()
        Return t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
    End Function

    Private Shared Function Pack(ByVal t As Type) As Integer
        Return If(t.StructLayoutAttribute Is Nothing OrElse t.StructLayoutAttribute.Pack = 0, 8, t.StructLayoutAttribute.Pack)
    End Function

    ''' <summary>Size and alignment of a field's type (count is the SizeConst of a ByValArray).</summary>
    Private Shared Function Size(ByVal t As Type, Optional ByVal f As FieldInfo = Nothing) As KeyValuePair(Of Integer, Integer)
        Dim m As MarshalAsAttribute = If(f Is Nothing, Nothing, f.GetCustomAttribute(Of MarshalAsAttribute))
        If t.IsArray Then
            Dim e As KeyValuePair(Of Integer, Integer) = Size(t.GetElementType)
            Return New KeyValuePair(Of Integer, Integer)(e.Key * m.SizeConst, e.Value)
        End If
        If t.IsEnum Then t = [Enum].GetUnderlyingType(t)
        If t Is GetType(Boolean) Then
            Dim n As Integer = If(m IsNot Nothing AndAlso (m.Value = UnmanagedType.I1 OrElse m.Value = UnmanagedType.U1), 1, 4)
            Return New KeyValuePair(Of Integer, Integer)(n, n)
        End If
        If t Is GetType(Date) Then Return New KeyValuePair(Of Integer, Integer)(8, 8)
        If t.IsPrimitive Then Return New KeyValuePair(Of Integer, Integer)(Marshal.SizeOf(t), Marshal.SizeOf(t))
        Dim off As Integer = 0, align As Integer = 1
        For Each fi As FieldInfo In Fields(t)
            Dim s As KeyValuePair(Of Integer, Integer) = Size(fi.FieldType, fi)
            Dim a As Integer = Math.Min(s.Value, Pack(t))
            off = ((off + a - 1) \ a) * a + s.Key
            align = Math.Max(align, a)
        Next
        Return New KeyValuePair(Of Integer, Integer)(((off + align - 1) \ align) * align, align)
    End Function

    Private Shared Sub Write(ByVal o As Object, ByVal t As Type, ByVal b() As Byte, ByVal at As Integer)
        If t.IsArray Then
            Dim e As Integer = Size(t.GetElementType).Key
            Dim arr As Array = CType(o, Array)
            For i As Integer = 0 To If(arr Is Nothing, 0, arr.Length) - 1
                If at + (i + 1) * e > b.Length Then Exit For
                Write(arr.GetValue(i), t.GetElementType, b, at + i * e)
            Next
            Return
        End If
        If t.IsEnum Then t = [Enum].GetUnderlyingType(t) : o = Convert.ChangeType(o, t)
        Dim v() As Byte = Nothing
        If t Is GetType(Date) Then
            v = BitConverter.GetBytes(CDate(o).ToOADate)
        ElseIf t Is GetType(Boolean) Then
            v = New Byte() {If(CBool(o), 1, 0)}
        ElseIf t Is GetType(Byte) Then
            v = New Byte() {CByte(o)}
        ElseIf t.IsPrimitive Then
            v = CType(GetType(BitConverter).GetMethod("GetBytes", New Type() {t}).Invoke(Nothing, New Object() {o}), Byte())
        End If
        If v IsNot Nothing Then
            Array.Copy(v, 0, b, at, v.Length)
            Return
        End If
        Dim off As Integer = 0
        For Each fi As FieldInfo In Fields(t)
            Dim s As KeyValuePair(Of Integer, Integer) = Size(fi.FieldType, fi)
            Dim a As Integer = Math.Min(s.Value, Pack(t))
            off = ((off + a - 1) \ a) * a
            If fi.FieldType.IsArray Then
                Dim part(s.Key - 1) As Byte
                Write(fi.GetValue(o), fi.FieldType, part, 0)
                Array.Copy(part, 0, b, at + off, s.Key)
            Else
                Write(fi.GetValue(o), fi.FieldType, b, at + off)
            End If
            off += s.Key
        Next
    End Sub
End Class
