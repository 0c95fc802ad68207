''' <summary>
''' Holds four shared, writable string properties, each initialized to its own name, which any code
''' may reassign.
''' </summary>
Public Class RecipesManagementSource
    Public Shared Property ActiveRecipe As String = "ActiveRecipe"
    Public Shared Property RecipesOnMold As String = "RecipesOnMold"
    Public Shared Property RecipesOnDisk As String = "RecipesOnDisk"
    Public Shared Property RecipesOnUsb As String = "RecipesOnUsb"
End Class
