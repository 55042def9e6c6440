' Stand-in for the licensing library that EvaluateLic uses, which no registry serves. It stands for
' a licence server, so it always refuses: it makes and accepts no key, never gives a Valid licence,
' and neither reads nor checks the licence parameters.
Namespace Infralution.Licensing.Forms

    Public Enum AuthenticatedLicenseStatus
        Valid
        Invalid
    End Enum

    Public Enum EvaluationDialogResult
        Exit_Evaluation
        Cancel_Select
        Evaluate_Select
    End Enum

    Public Class AuthenticatedLicense
        Public Status As AuthenticatedLicenseStatus = AuthenticatedLicenseStatus.Invalid
    End Class

    Public Class AuthenticatedLicenseProvider
        Private ReadOnly _licenseFile As String

        Public Sub New(ByVal parameters As String, ByVal licenseFile As String)
            _licenseFile = licenseFile
        End Sub

        ''' <summary>Nothing while no licence is installed; an installed one is refused.</summary>
        Public Function GetLicense() As AuthenticatedLicense
            If Not System.IO.File.Exists(_licenseFile) Then Return Nothing
            Return New AuthenticatedLicense()
        End Function

        Public Function IsValid(ByVal license As AuthenticatedLicense) As Boolean
            Return license IsNot Nothing AndAlso license.Status = AuthenticatedLicenseStatus.Valid
        End Function

        Public Sub StartBackgroundReauthentication()
        End Sub
    End Class

    Public Class RegistryEvaluationMonitor
        Public Sub New(ByVal name As String)
        End Sub
    End Class

    Public Class EvaluationDialog
        Inherits Form
        Private _result As EvaluationDialogResult

        Public Sub New()
            Text = "List Copy Paste - Evaluation"
            ClientSize = New System.Drawing.Size(420, 100)
            Controls.Add(New Label With {.Text = "This copy is not licensed.", .Location = New System.Drawing.Point(12, 12), .AutoSize = True})
            AddButton("Continue Evaluation", 12, EvaluationDialogResult.Exit_Evaluation)
            AddButton("Install Licence...", 148, EvaluationDialogResult.Evaluate_Select)
            AddButton("Cancel", 284, EvaluationDialogResult.Cancel_Select)
        End Sub

        Private Sub AddButton(ByVal caption As String, ByVal x As Integer, ByVal result As EvaluationDialogResult)
            Dim b As New Button With {.Text = caption, .Location = New System.Drawing.Point(x, 60), .Width = 124, .AutoSize = True}
            AddHandler b.Click, Sub()
                                    _result = result
                                    Close()
                                End Sub
            Controls.Add(b)
        End Sub

        ''' <summary>Closing the dialog any other way is Cancel_Select.</summary>
        Public Overloads Function ShowDialog(ByVal monitor As RegistryEvaluationMonitor) As EvaluationDialogResult
            _result = EvaluationDialogResult.Cancel_Select
            MyBase.ShowDialog()
            Return _result
        End Function
    End Class

    Public Class AuthenticatedLicenseInstallForm
        Inherits Form
        Private ReadOnly txtKey As New TextBox With {.Location = New System.Drawing.Point(12, 30), .Width = 366}
        Private ReadOnly lblStatus As New Label With {.Text = "Licence key:", .Location = New System.Drawing.Point(12, 8), .AutoSize = True}

        Public Sub New()
            Text = "Install Licence"
            ClientSize = New System.Drawing.Size(390, 100)
            Dim install As New Button With {.Text = "Install", .Location = New System.Drawing.Point(12, 60)}
            Dim closeButton As New Button With {.Text = "Close", .Location = New System.Drawing.Point(100, 60)}
            AddHandler install.Click, Sub() lblStatus.Text = "The licence key was refused."
            AddHandler closeButton.Click, Sub() Close()
            Controls.AddRange(New Control() {lblStatus, txtKey, install, closeButton})
        End Sub

        ''' <summary>No key is accepted, so the licence given is handed back.</summary>
        Public Overloads Function ShowDialog(ByVal provider As AuthenticatedLicenseProvider, ByVal license As AuthenticatedLicense) As AuthenticatedLicense
            MyBase.ShowDialog()
            Return license
        End Function
    End Class

End Namespace
