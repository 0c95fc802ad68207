Partial Class frmWizRequestRemoteSupport
    Inherits WizardForm

End Class
