''' <summary>
''' Serializable bag of startup settings handed to AppManager.Run: window position and size,
''' language, pressure units, current recipe, and report and trace file locations.
''' </summary>
<Serializable()>
Public Class AppFactoryOptions

    Public Property CurrentRecipe As String
    Public Property StartupPath As String
    Public Property StartupLocation As Point
    Public Property StartupSize As Size
    Public Property Language As LangIndex
    Public Property PressureUnits As Integer
    Public Property ReportsPath As String
    Public Property TracesPath As String
    Public Property TracesDefaultPath As String
    Public Property TraceMasterPath As String
    Public Property TraceMasterFileName As String

End Class
