Public Module WizardFormHelpers
    Public Function DebugPredecessors(predecessors As Dictionary(Of WizardForm.WizardStep, List(Of WizardForm.WizardStep))) As String
        ' Only step keys are listed. An empty dictionary yields an empty list.
        Return String.Format("predecessors = ({0})", String.Join(", ", predecessors.Select(Function(p) String.Format("{0}", p.Key))))
    End Function
    Public Function DebugProcessingList(processingList As List(Of WizardForm.WizardStep)) As String
        Return String.Format("processing = ({0})", String.Join(", ", processingList.Select(Function(n) String.Format("{0}", n))))
    End Function
End Module
