' Gives IntPtr values integer-style arithmetic, ordering and equality, choosing 32-bit or 64-bit
' math from IntPtr.Size on every call. The Integer overloads wrap their argument in an IntPtr and
' forward to the IntPtr versions.
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Public Module IntPtrExtensions

    Public Function MaxValue() As IntPtr
        ' Matching the 4-byte size of Integer selects the 32-bit limit in a 32-bit process, and
        ' any other size falls back to the 64-bit limit.
        Select Case IntPtr.Size
            Case Marshal.SizeOf(GetType(Integer))
                Return New IntPtr(Integer.MaxValue)
            Case Else
                Return New IntPtr(Long.MaxValue)
        End Select
    End Function

    <Extension()> Public Function Increment(pointer As IntPtr, value As IntPtr) As IntPtr
        Select Case IntPtr.Size
            Case Marshal.SizeOf(GetType(Integer))
                Return New IntPtr(pointer.ToInt32 + value.ToInt32)
            Case Else
                Return New IntPtr(pointer.ToInt64 + value.ToInt64)
        End Select
    End Function

    <Extension()> Public Function Increment(pointer As IntPtr, value As Integer) As IntPtr
        Return Increment(pointer, New IntPtr(value))
    End Function

    <Extension()> Public Function Decrement(pointer As IntPtr, value As IntPtr) As IntPtr
        Select Case IntPtr.Size
            Case Marshal.SizeOf(GetType(Integer))
                Return New IntPtr(pointer.ToInt32 - value.ToInt32)
            Case Else
                Return New IntPtr(pointer.ToInt64 - value.ToInt64)
        End Select
    End Function

    <Extension()> Public Function Decrement(pointer As IntPtr, value As Integer) As IntPtr
        Return Decrement(pointer, New IntPtr(value))
    End Function

    <Extension()> Public Function CompareTo(left As IntPtr, right As IntPtr) As Integer
        ' Both sides are read as signed 64-bit values, so a pointer whose top bit is set orders
        ' below zero; for example, -1 sorts before 1.
        If left.ToInt64 > right.ToInt64 Then
            Return +1
        ElseIf left.ToInt64 < right.ToInt64 Then
            Return -1
        Else
            Return 0
        End If
    End Function

    <Extension()> Public Function CompareTo(left As IntPtr, right As Integer) As Integer
        Return CompareTo(left, New IntPtr(right))
    End Function

    Public Function Equals(pointer As IntPtr, value As IntPtr) As Boolean
        ' Widening to Int64 lets one comparison work for either pointer size.
        If pointer.ToInt64 = value.ToInt64 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Equals(pointer As IntPtr, value As Integer) As Boolean
        Return Equals(pointer, New IntPtr(value))
    End Function

End Module
