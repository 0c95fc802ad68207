' Gives alarms value equality: two HardwareAlarmBase items match when their text, user name and
' timestamp string all match, and two Nothing values also count as equal. The comparer's
' GetHashCode calls the HashCode extension, which XORs hashes of those same three fields, so items
' the comparer calls equal also hash alike in sets and dictionaries.
Imports RALBETO.Framework.Interfaces
Friend Class ErrorViewItemEqualityComparer
    Implements IEqualityComparer(Of HardwareAlarmBase)

    Public Overloads Function Equals(errorItem1 As HardwareAlarmBase, errorItem2 As HardwareAlarmBase) As Boolean Implements IEqualityComparer(Of HardwareAlarmBase).Equals

        If (errorItem1 Is Nothing) AndAlso (errorItem2 Is Nothing) Then
            Return True
        End If

        If (errorItem1 Is Nothing) OrElse (errorItem2 Is Nothing) Then
            Return False
        End If

        ' The non-short-circuit And evaluates all three comparisons. TimeStamp is compared through
        ' ToString, so two timestamps that differ only below the string's precision are treated as
        ' equal.
        Return ((errorItem1.Text = errorItem2.Text) And (errorItem1.User.Name = errorItem2.User.Name) And (errorItem1.TimeStamp.ToString = errorItem2.TimeStamp.ToString))

    End Function

    Public Overloads Function GetHashCode(errorItem As HardwareAlarmBase) As Integer Implements IEqualityComparer(Of HardwareAlarmBase).GetHashCode

        Return HashCode(errorItem)

    End Function

End Class

Public Module ErrorViewItemExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function HashCode(errorItem As HardwareAlarmBase) As Integer

        Dim textHash = errorItem.Text.GetHashCode
        Dim nameHash = errorItem.User.Name.GetHashCode
        Dim timestampHash = errorItem.TimeStamp.ToString.GetHashCode
        Dim cumulativeHash = textHash Xor nameHash Xor timestampHash

        ' Integer.GetHashCode returns the integer itself, so this is the XOR result unchanged.
        Return cumulativeHash.GetHashCode

    End Function

End Module
