''' <summary>
''' A recipe file system rooted at sSoftwareSetupPath. Clone copies it through the private
''' constructor, and a recipe is active when its name equals gActiveSetup.Name.
''' </summary>
Public Class obroRaRecipeFileSystem
  Inherits RALBETO.Framework.Core.ApplicationRecipeFileSystem
  Public Sub New()
    MyBase.New(sSoftwareSetupPath)
  End Sub

  Private Sub New(src As obroRaRecipeFileSystem)
    MyBase.New(src)
  End Sub

  Public Overrides Function Clone() As RALBETO.Framework.Core.IRecipeFileSystem
    Return New obroRaRecipeFileSystem(Me)
  End Function

  Protected Overrides Function IsActiveRecipe(name As String) As Boolean
    Return name = gActiveSetup.Name
  End Function
End Class
