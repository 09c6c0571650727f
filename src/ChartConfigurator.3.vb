' Draws three random whole numbers from 0 to 199 per call, each redrawn until it differs from the
' recent picks held in its own history. Three static history arrays and one static write slot
' persist between calls, giving each stream a rolling window sized by count.
Option Strict Off
Option Explicit On

Partial Module ChartConfigurator

    Public Sub FillUniqueRandoms(ByRef count As Integer, ByRef first As Short, ByRef second As Short, ByRef third As Short)
        Static slot As Integer
        Dim n As Integer
        ' Entries hold the value plus one, so 0 marks an empty entry.
        Static usedFirst(500) As Short
        Static usedSecond(500) As Short
        Static usedThird(500) As Short
        Dim k As Short

        n = 0
PickFirst:
        ' A draw matching any of the first count entries is redrawn; with count 3, after three
        ' calls the fourth pick differs from the last three.
        first = CShort(Int(Rnd() * 200))
        For k = 0 To CShort(count - 1)
            If first + 1 = usedFirst(k) Then GoTo PickFirst
        Next k
        n = n + 1
        ' n is always 1 here, so histories are cleared only when count is 1 or less.
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedFirst(n) = 0
            Next n
        End If
        usedFirst(slot) = first + 1

        n = 0
PickSecond:
        second = CShort(Int(Rnd() * 200))
        For k = 0 To CShort(count - 1)
            If second + 1 = usedSecond(k) Then GoTo PickSecond
        Next k
        n = n + 1
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedSecond(n) = 0
            Next n
        End If
        usedSecond(slot) = second + 1

        n = 0
PickThird:
        third = CShort(Int(Rnd() * 200))
        For k = 0 To CShort(count - 1)
            If third + 1 = usedThird(k) Then GoTo PickThird
        Next k
        n = n + 1
        If n > count - 1 Then
            n = 0
            For n = 0 To count - 1
                usedThird(n) = 0
            Next n
        End If
        usedThird(slot) = third + 1
        ' At most 199 entries are kept, so one of the 200 values is always free and the picks end.
        If slot >= count - 1 Or slot >= 198 Then slot = 0 Else slot = slot + 1
    End Sub

End Module
