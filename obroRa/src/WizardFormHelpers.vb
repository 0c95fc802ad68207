Public Module WizardFormHelpers
    Public Function DebugPredecessors(predecessors As Dictionary(Of WizardForm.WizardStep, List(Of WizardForm.WizardStep))) As String
        ' Only step keys are listed. Aggregate without a seed throws on an empty dictionary.
        Return String.Format("predecessors = ({0})", predecessors.Select(Function(p) String.Format("{0}", p.Key)).Aggregate(Function(c, n) c & ", " & n))
    End Function
    Public Function DebugProcessingList(processingList As List(Of WizardForm.WizardStep)) As String
        Return String.Format("processing = ({0})", processingList.Select(Function(n) String.Format("{0}", n)).Aggregate(Function(c, n) c & ", " & n))
    End Function
End Module
