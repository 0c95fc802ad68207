' Collects the fields of an object whose types expose a ProcessName property, ordered by type full
' name. For each one, it tries to view the value as a CommittableVar of six value types in turn.
' GetVarProperties returns an empty string.
Imports System.Reflection

Public Module CommittableVarExtensions
  Public Function GetVarProperties(instance As Object) As String

    ' GetRuntimeFields also returns non-public fields. The sort gives a stable order by field
    ' type, not by field name.
    Dim varFields = instance.GetType.GetRuntimeFields.
                      Where(Function(f) f.FieldType.GetProperties.Any(Function(p) p.Name = "ProcessName")). ' for original CommittableVar<T>
                      OrderBy(Function(f) f.FieldType.FullName)

    For Each varField In varFields
      _PrintVar(Of Integer)(instance, varField)
      _PrintVar(Of Single)(instance, varField)
      _PrintVar(Of Double)(instance, varField)
      _PrintVar(Of Long)(instance, varField)
      _PrintVar(Of PMAC_Commands.ControllerType)(instance, varField)
      _PrintVar(Of Boolean)(instance, varField)
    Next varField
    Return String.Empty
  End Function

  Private Sub _PrintVar(Of T As {Structure, IComparable})(instance As Object, theField As FieldInfo)
    ' TryCast gives Nothing unless the value is a CommittableVar of exactly this T, so at most one
    ' of the six calls per field matches.
    Dim intField = TryCast(theField.GetValue(instance), CommittableVar(Of T))
    If intField IsNot Nothing Then
    End If
  End Sub
End Module
