' Public wrappers that reset, and then check, the Visited flags XmlClass keeps on persisted
' members.
Namespace XML
Public Class PersistentCoverageTest

    Public Sub New()
        MyBase.New()
    End Sub

    Public Shared Sub StartTest()
        XmlClass.StartCoverageTest()
    End Sub

    Public Shared Sub EndTest()
        XmlClass.EndCoverageTest()
    End Sub

End Class
End Namespace
