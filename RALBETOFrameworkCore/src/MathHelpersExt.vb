''' <summary>
''' Extension helpers for sequences. LastN returns the list instance itself when it holds n or fewer
''' items, and otherwise a lazy tail of n items. ExtendToN copies the items and then either
''' truncates the copy to n or pads it with new items from builder. HasAllItemsIn uses set
''' semantics, so duplicates are ignored. HasTheSameItems uses the non-short-circuit And, so it
''' always runs the check in both directions.
''' </summary>
Public Module MathHelpersExt
    <Runtime.CompilerServices.Extension>
    Public Function LastN(Of T)(lst As List(Of T), n As Integer) As IEnumerable(Of T)
        If lst.Count <= n Then
            Return lst
        Else
            Return lst.Skip(lst.Count - n)
        End If
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function ExtendToN(Of T)(ByVal items As IEnumerable(Of T), ByVal n As Integer, builder As Func(Of T)) As IEnumerable(Of T)
        Dim lst = items.ToList()
        If lst.Count >= n Then
            Return lst.Take(n)
        Else
            Dim extra_items = Linq.Enumerable.Range(0, n - lst.Count).Select(Function(i) builder())
            lst.AddRange(extra_items)
            Return lst

        End If
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function HasAllItemsIn(Of T)(ByVal a As IEnumerable(Of T), b As IEnumerable(Of T)) As Boolean
        Return Not (b.Except(a).Any)
    End Function
    Public Function HasTheSameItems(Of T)(ByVal a As IEnumerable(Of T), b As IEnumerable(Of T)) As Boolean
        Return a.HasAllItemsIn(b) And b.HasAllItemsIn(a)
    End Function
End Module
