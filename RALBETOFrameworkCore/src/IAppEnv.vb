' Contract exposing the directories where reports and traces are kept.
Option Explicit On

Public Interface IAppEnv
    Property ReportsPath As String
    Property TracesPath As String
End Interface
