' Reads copy bytes into a new structure through ReadFields and ReadValue, and writes copy a
' structure into a buffer the caller supplies through WriteFields and WriteValue. Each pair
' recurses into the other for nested structures. OneByte, FixedSize and ElementSize turn MarshalAs
' attributes and field types into byte counts, and the reading and writing sides use the same
' counts, so data written one way reads back the other.
Imports System.Runtime.InteropServices

Partial Public Class MyFunc

    ' Mono cannot marshal a structure that holds a Date (it throws MarshalDirectiveException), so
    ' BuildStru and BuildByteArr fall back to these: each field is read or written at the offset the
    ' marshaller gives it, a Date as the 8-byte OLE date, ByValArray and ByValTStr fields as their
    ' fixed runs of bytes, a nested structure in place.

    Private Shared Function ReadFields(ByVal Buff() As Byte, ByVal Offset As Integer, ByVal MyType As Type) As Object
        ' The instance is held boxed, so each FieldInfo.SetValue changes this one object rather
        ' than a copy.
        Dim o As ValueType = Activator.CreateInstance(MyType)
        For Each f As Reflection.FieldInfo In MyType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim off As Integer = Offset + Marshal.OffsetOf(MyType, f.Name).ToInt32()
            If f.FieldType.IsArray Then
                Dim elem As Type = f.FieldType.GetElementType()
                ' For example, SizeConst 10 on an Integer array gives FixedSize 40 and ElementSize
                ' 4, so 10 elements; with no MarshalAs, the array is empty.
                Dim arr As Array = Array.CreateInstance(elem, FixedSize(f) \ ElementSize(elem))
                For i As Integer = 0 To arr.Length - 1
                    arr.SetValue(ReadValue(Buff, off + i * ElementSize(elem), elem), i)
                Next
                f.SetValue(o, arr)
            ElseIf f.FieldType Is GetType(String) Then
                ' The fixed run is decoded in the system's ANSI code page and cut at the first
                ' NUL, so "AB" followed by two NULs reads as "AB".
                f.SetValue(o, System.Text.Encoding.Default.GetString(Buff, off, FixedSize(f)).Split(ChrW(0))(0))
            ElseIf OneByte(f) Then
                f.SetValue(o, If(f.FieldType.IsEnum, [Enum].ToObject(f.FieldType, Buff(off)), CObj(Buff(off) <> 0)))
            Else
                f.SetValue(o, ReadValue(Buff, off, f.FieldType))
            End If
        Next
        Return o
    End Function

    Private Shared Function ReadValue(ByVal Buff() As Byte, ByVal Offset As Integer, ByVal MyType As Type) As Object
        If MyType Is GetType(Date) Then Return Date.FromOADate(BitConverter.ToDouble(Buff, Offset))
        If MyType.IsEnum Then Return [Enum].ToObject(MyType, ReadValue(Buff, Offset, [Enum].GetUnderlyingType(MyType)))
        If MyType Is GetType(Byte) Then Return Buff(Offset)
        ' A byte above 127 wraps to a negative value: 200 reads as -56.
        If MyType Is GetType(SByte) Then Return CSByte(If(Buff(Offset) > 127, CInt(Buff(Offset)) - 256, Buff(Offset)))
        If MyType Is GetType(Char) Then Return ChrW(Buff(Offset))
        ' A Boolean without a one-byte MarshalAs takes the 4-byte BOOL form.
        If MyType Is GetType(Boolean) Then Return BitConverter.ToInt32(Buff, Offset) <> 0
        ' The remaining primitives use the BitConverter reader named after the type; Int32 calls
        ' ToInt32.
        If MyType.IsPrimitive Then Return GetType(BitConverter).GetMethod("To" & MyType.Name, {GetType(Byte()), GetType(Integer)}).Invoke(Nothing, {Buff, Offset})
        Return ReadFields(Buff, Offset, MyType)
    End Function

    Private Shared Sub WriteFields(ByVal Obj As Object, ByVal Buff() As Byte, ByVal Offset As Integer)
        Dim MyType As Type = Obj.GetType()
        For Each f As Reflection.FieldInfo In MyType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim off As Integer = Offset + Marshal.OffsetOf(MyType, f.Name).ToInt32()
            Dim v As Object = f.GetValue(Obj)
            ' A Nothing array or string writes no bytes, so the buffer keeps what it held there.
            If v Is Nothing Then Continue For
            If f.FieldType.IsArray Then
                Dim elem As Type = f.FieldType.GetElementType()
                ' Only as many elements as both the array and the fixed run hold are written; a
                ' longer array is cut off.
                For i As Integer = 0 To Math.Min(CType(v, Array).Length, FixedSize(f) \ ElementSize(elem)) - 1
                    WriteValue(CType(v, Array).GetValue(i), Buff, off + i * ElementSize(elem))
                Next
            ElseIf f.FieldType Is GetType(String) Then
                Dim b() As Byte = System.Text.Encoding.Default.GetBytes(CStr(v))
                ' The bytes after a shorter string keep the buffer's earlier content, and a string
                ' that fills the run gets no NUL.
                Array.Copy(b, 0, Buff, off, Math.Min(b.Length, FixedSize(f)))
            ElseIf OneByte(f) Then
                ' True becomes 1 and False becomes 0; an enum keeps its low 8 bits.
                Buff(off) = CByte(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), Convert.ToInt64(v)) And &HFF)
            Else
                WriteValue(v, Buff, off)
            End If
        Next
    End Sub

    Private Shared Sub WriteValue(ByVal Value As Object, ByVal Buff() As Byte, ByVal Offset As Integer)
        Dim t As Type = Value.GetType()
        Dim b() As Byte
        If t Is GetType(Date) Then
            b = BitConverter.GetBytes(CDate(Value).ToOADate())
        ElseIf t.IsEnum Then
            WriteValue(Convert.ChangeType(Value, [Enum].GetUnderlyingType(t)), Buff, Offset)
            Return
        ElseIf t Is GetType(Byte) OrElse t Is GetType(SByte) OrElse t Is GetType(Char) Then
            ' A Char is written as the low byte of its code, matching its one-byte ElementSize.
            b = {CByte(If(t Is GetType(Char), AscW(CChar(Value)), CInt(Value)) And &HFF)}
        ElseIf t Is GetType(Boolean) Then
            b = BitConverter.GetBytes(If(CBool(Value), 1, 0))
        ElseIf t.IsPrimitive Then
            b = CType(GetType(BitConverter).GetMethod("GetBytes", {t}).Invoke(Nothing, {Value}), Byte())
        Else
            WriteFields(Value, Buff, Offset)
            Return
        End If
        ' BitConverter produces bytes in the machine's byte order, as the readers expect.
        Array.Copy(b, 0, Buff, Offset, b.Length)
    End Sub

    ''' <summary>An enum or Boolean field marshalled as I1 or U1 takes one byte.</summary>
    Private Shared Function OneByte(ByVal f As Reflection.FieldInfo) As Boolean
        Dim attr As MarshalAsAttribute = CType(Attribute.GetCustomAttribute(f, GetType(MarshalAsAttribute)), MarshalAsAttribute)
        Return (f.FieldType.IsEnum OrElse f.FieldType Is GetType(Boolean)) AndAlso attr IsNot Nothing AndAlso (attr.Value = UnmanagedType.I1 OrElse attr.Value = UnmanagedType.U1)
    End Function

    ''' <summary>Bytes a ByValArray or ByValTStr field takes: its SizeConst times its element's size.</summary>
    Private Shared Function FixedSize(ByVal f As Reflection.FieldInfo) As Integer
        Dim attr As MarshalAsAttribute = CType(Attribute.GetCustomAttribute(f, GetType(MarshalAsAttribute)), MarshalAsAttribute)
        If attr Is Nothing Then Return 0
        ' A ByValTStr counts one byte per character: SizeConst 5 gives 5 bytes, while 5 Shorts
        ' give 10.
        Return attr.SizeConst * If(f.FieldType.IsArray, ElementSize(f.FieldType.GetElementType()), 1)
    End Function

    Private Shared Function ElementSize(ByVal t As Type) As Integer
        If t Is GetType(Char) Then Return 1
        ' These sizes match what ReadValue and WriteValue move for each type: 4 bytes for a
        ' Boolean and the 8-byte OLE date for a Date.
        If t Is GetType(Boolean) Then Return 4
        If t Is GetType(Date) Then Return 8
        If t.IsEnum Then Return Marshal.SizeOf([Enum].GetUnderlyingType(t))
        Return Marshal.SizeOf(t)
    End Function

End Class
