Imports RALBETO.framework.Core

''' <summary>
''' MyAppManager class
''' </summary>
<Serializable>
Public Class MyAppManager : Inherits AppManager

End Class
