' Releases each of the three shared GCHandle fields that is currently allocated; checking
' IsAllocated first matters because GCHandle.Free throws on an unallocated handle, so FreeHandle
' can run repeatedly.
Imports System.Runtime.InteropServices

Partial Public Class Felica

    Public Shared gchSystemCode As GCHandle
    Public Shared gchCardIdm As GCHandle
    Public Shared gchCardPmm As GCHandle

    Public Shared Sub FreeHandle()

        If gchSystemCode.IsAllocated Then
            gchSystemCode.Free()
        End If

        If gchCardIdm.IsAllocated Then
            gchCardIdm.Free()
        End If

        If gchCardPmm.IsAllocated Then
            gchCardPmm.Free()
        End If

    End Sub

End Class
