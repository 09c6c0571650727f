Option Strict Off
Option Explicit On

Partial Module ChartConfigurator

    Public Sub FillUniqueRandoms(ByRef count As Integer, ByRef first As Short, ByRef second As Short, ByRef third As Short)
        Dim slot As Integer
        Dim n As Integer
        Dim usedFirst(500) As Short
        Dim usedSecond(500) As Short
        Dim usedThird(500) As Short
        Dim k As Short

        n = 0
PickFirst:
        ' Int(Rnd() * 200) gives a whole number from 0 to 199, because Rnd returns values below 1.
        first = CShort(Int(Rnd() * 200))
        ' Only the first count entries are compared, so count must be at most 501, the array
        ' length.
        For k = 0 To CShort(count - 1)
            If first = usedFirst(k) Then GoTo PickFirst
        Next k
        n = n + 1
        ' n is 1 here, so the lists are cleared only when count is 1 or less.
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedFirst(n) = 0
            Next n
        End If
        usedFirst(slot) = first

        n = 0
PickSecond:
        second = CShort(Int(Rnd() * 200))
        For k = 0 To CShort(count - 1)
            If second = usedSecond(k) Then GoTo PickSecond
        Next k
        n = n + 1
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedSecond(n) = 0
            Next n
        End If
        usedSecond(slot) = second

        n = 0
PickThird:
        third = CShort(Int(Rnd() * 200))
        For k = 0 To CShort(count - 1)
            If third = usedThird(k) Then GoTo PickThird
        Next k
        n = n + 1
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedThird(n) = 0
            Next n
        End If
        usedThird(slot) = third
    End Sub

End Module
