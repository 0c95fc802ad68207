' Builds a remote-support wizard whose route after the first step depends on whether the machine
' supports WiFi, which is found out asynchronously when the form loads. Step1 chooses between two
' next steps through a function that reads _supportsWiFi each time it is called. The WiFi branch
' goes on to Step3, and the other branch gets no next step.
Imports RALBETO.Framework.Core
Imports Splat

''' <summary>
''' Assumes that the class derives from the WizardForm control. 
''' </summary>
Partial Public Class frmWizRequestRemoteSupport
    Inherits WizardForm
    Implements Splat.IEnableLogger


#Region "Member Variables"
    Private _wiFi As IwiFi
    Private _supportsWiFi As Boolean
#End Region

    Protected Overrides Sub LocalizeControls()

    End Sub

    Protected Overrides Function GetWizardSteps() As WizardStep
        Return _CreateWizard()
    End Function

    ''' <summary>
    ''' Create the wizard. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function _CreateWizard() As WizardStep
        Dim dicSteps As Dictionary(Of String, WizardStep) =
            New Dictionary(Of String, WizardStep) From {
                {"Step1", New WizardStep(Of ucWizRequestRemoteSupportStep1)()},
                {"Step2", New WizardStep(Of ucWizRequestRemoteSupportStep2)()},
                {"Step2a", New WizardStep(Of ucWizRequestRemoteSupportStep2a)()},
                {"Step3", New WizardStep(Of ucWizRequestRemoteSupportStep3)()}
                }

        With dicSteps
            .Item("Step1").NextSteps = {.Item("Step2"), .Item("Step2a")}
            ' The indices come from the array just assigned, so Step2 is 0 and Step2a is 1;
            ' GetNextStepFunction returns one of them.
            Dim step2Index As Integer = .Item("Step1").NextSteps.ToList.IndexOf(item:=.Item("Step2"))
            Dim step2aIndex As Integer = .Item("Step1").NextSteps.ToList.IndexOf(item:=.Item("Step2a"))


            .Item("Step1").GetNextStepFunction = Function() As Integer
                                                     If _supportsWiFi Then
                                                         Return step2Index
                                                     Else
                                                         Return step2aIndex
                                                     End If
                                                 End Function
            .Item("Step2").NextStep = .Item("Step3")
            .Item("Step2a").NextStep = Nothing
        End With
        Return dicSteps.Item("Step1")

    End Function


    Protected Overrides Async Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            _wiFi = Splat.Locator.Current.GetService(Of IwiFi)()
            ' Because OnLoad is Async Sub, loading continues before this await finishes. Until it
            ' does, or if an exception is caught, _supportsWiFi stays False and Step1 routes to
            ' Step2a.
            Me._supportsWiFi = Await _wiFi.SupportsWiFiAsync()
        Catch ex As Exception
            Me.Log.Error($"WiFi error! {ex.Message}")
        End Try

    End Sub

End Class
