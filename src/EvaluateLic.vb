' Gates the program on a license. Evaluate loads the license cached by a shared provider, then
' keeps showing an evaluation dialog, and an install form when evaluation is chosen, until the
' license is valid or the user exits or cancels. The provider, the license file path and the
' license are shared by all instances, while the cancel flag belongs to each instance.
Imports Infralution.Licensing.Forms
Public Class EvaluateLic


  ''' <summary>
  ''' Set True only when Cancel_Select is chosen, and reset to False at the start of each Evaluate
  ''' call.
  ''' </summary>
  Public blnCancel As Boolean



  Private Const LICENSE_PARAMETERS As String = "<AuthenticatedLicenseParameters>  <EncryptedLicenseParameters>    <ProductName>List Copy Paste</ProductName>    <RSAKeyValue>      <Modulus>vexNew3PNMXXlEb6zO8hNK8WQ4gpG06BLoIM1nRsDKHMc1vw2W8+A5B8Uj3ue9jXu/DFoFvJ+5cjUeDk0YyJHcNMqUTnjB97eb06trr/6y76qAPyG1/bItoc04QtOA7cgOWLydEaioouBBn2YQ9a0eGml+/qxOyqQWYEbxOkv0c=</Modulus>      <Exponent>AQAB</Exponent>    </RSAKeyValue>    <DesignSignature>Np5le4H5+4dty+AoMcCv9FGxaPrm1yIpjlneWybHsdvBxv4LarEka+MqnJYdo3WujHOVw3vVA13ozCUFufjbKMVvRiHaMvzhiNH/Hy48qwEfzd4Qb71gM/9HthEmnX+ZX+TsUdnhO4tEqXmcxn74s+4gDBsqCxOBNRKX49gFEnw=</DesignSignature>    <RuntimeSignature>Ooa57qadj0oSk7iFJiA40t6jSB6/UGSZnhpQbkcU7yQ5O6kuWJkI21+eGxZUNaUo0xiDtlyWbAwp+a+dGvtfBJDhr60OGRE3f5T8it+toBO15SvWmZxeUOSKRaCKpVBPg9P3TxHr4uwFX1B0jYJcUWGIhLs0dxjWhrQeZnJ3n+k=</RuntimeSignature>    <KeyStrength>7</KeyStrength>    <ShortSerialNo>False</ShortSerialNo>  </EncryptedLicenseParameters>  <BlockTerminalServices>False</BlockTerminalServices>  <DisableExpiredLicenses>True</DisableExpiredLicenses>  <AuthenticationServerURL>http://valmetro.example/authenticate/authenticationService.asmx</AuthenticationServerURL>  <ServerRSAKeyValue>    <Modulus>vlzIxa4pF+RcG1SNC2F5sOt6MiB14HbMFOIacO8MkpX+76/XqJswddvYPOxy9WXVQkJVZdX/NNzOdio20+AoG72yCntrokrQRThd8BVUA8mZXHhjE9TNkUjPWS3lJojNelkdYC6r6V9XN0Ym5NcXCBJ6nRNdP9TSJ3z1hhTnPP8=</Modulus>    <Exponent>AQAB</Exponent>  </ServerRSAKeyValue></AuthenticatedLicenseParameters>"
  Private Shared _licenseFile As String = System.Environment.GetFolderPath( _
    System.Environment.SpecialFolder.LocalApplicationData) _
    + "\valmetro\valmetro_LCP.lic"
  ''' <summary>
  ''' Built once, when the class is first used, from the fixed parameters and the license file path
  ''' above.
  ''' </summary>
  Private Shared _licenseProvider As AuthenticatedLicenseProvider = _
               New AuthenticatedLicenseProvider(LICENSE_PARAMETERS, _licenseFile)

  Private Shared _license As AuthenticatedLicense


  ''' <summary>
  ''' Returns the last dialog result. If the cached license is already valid, the dialog never shows
  ''' and the default enum value is returned.
  ''' </summary>
  Public Function Evaluate()

    Dim evalration As EvaluationDialogResult
    Dim inputForm As EvaluationDialog
    Dim installDialog As AuthenticatedLicenseInstallForm
    Dim evaluator As RegistryEvaluationMonitor
    blnCancel = False
    Try

      'get cached license
      _license = _licenseProvider.GetLicense()

      ' Results not named below, and a failed install, leave the license invalid, so the dialog
      ' shows again.
      Do While _license Is Nothing OrElse Not (_license.Status = AuthenticatedLicenseStatus.Valid)
        evaluator = New RegistryEvaluationMonitor("valmetro_LCP1")
        inputForm = New EvaluationDialog()
        inputForm.TopMost = True

        evalration = inputForm.ShowDialog(evaluator)
        Select Case evalration
          Case EvaluationDialogResult.Exit_Evaluation
            Exit Do
          Case EvaluationDialogResult.Cancel_Select
            blnCancel = True
            Exit Do
          Case EvaluationDialogResult.Evaluate_Select
            installDialog = New AuthenticatedLicenseInstallForm()
            ' The install form's result replaces the shared license, and the loop condition then
            ' decides whether to stop.
            _license = installDialog.ShowDialog(_licenseProvider, _license)
        End Select
      Loop

      ' Start the background reauthentication process
      If _licenseProvider.IsValid(_license) Then
        _licenseProvider.StartBackgroundReauthentication()
      End If

    Catch ex As Exception
      ' Errors are reported here rather than rethrown.
      MsgBox("Error - Evaluation Class: " & ex.Message)
    End Try
    Return evalration
  End Function
End Class
