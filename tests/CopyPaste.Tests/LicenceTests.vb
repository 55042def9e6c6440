Imports CopyPaste

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The licence check that the main window's Load runs, answered each way.</summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new LicenceTests for each test, so each test gets its own main window that
    ''' has not been shown yet, and its Load runs at the first Show.
    ''' </summary>
    Private ReadOnly _form As New frmCopyPasteCells()

    ''' <summary>
    ''' The answering timer is started before Show because Show raises Load at once, and the dialogs
    ''' Load opens block inside Show. The timer's ticks run in those dialogs' own message loops.
    ''' Once Show returns, Unanswered being zero proves that every listed button was found and
    ''' clicked, in order.
    ''' </summary>
    Private Function Start(ParamArray buttons As String()) As DialogAnswers
        Dim answers As New DialogAnswers(buttons)
        _form.Show()
        answers.Dispose()
        Assert.Equal(0, answers.Unanswered)
        Return answers
    End Function

    <Fact>
    Public Sub InstallingRefusesTheKeyAndAsksAgain()
        ' The install form's labels are recorded before each click, so the refusal text comes from
        ' the Close answer, after Install has set it. The last answer needs the evaluation dialog
        ' to be open again.
        Dim answers = Start("Install Licence...", "Install", "Close", "Continue Evaluation")
        Assert.Contains("The licence key was refused.", answers.Messages)
        Assert.True(_form.cmdLoad.Enabled)
    End Sub

    <Fact>
    Public Sub CancellingDisablesEveryControlAndOffersToBuy()
        ' The text of the message box answered with No is the last message, and the test expects
        ' every control disabled and no windows listed.
        Dim answers = Start("Cancel", "No")
        Assert.Contains("purchase a licence key", answers.Messages.Last())
        For Each c As Control In {_form.cmdPaste, _form.cboWindow, _form.cmdRefresh, _form.cmdLoad, _form.btnIcrement, _form.cmdClear, _form.cmdCopy}
            Assert.False(c.Enabled, c.Name)
        Next
        Assert.Empty(_form.cboWindow.Items)
    End Sub

    <Fact>
    Public Sub StartGoingOnEvaluatingShowsTheUsableMainWindow()
        ' The whole application is run here, so the main window comes from its own startup rather
        ' than from a form built by the test.
        Dim main As frmCopyPasteCells = Nothing
        Dim usable As Boolean
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    main = Application.OpenForms.OfType(Of frmCopyPasteCells)().FirstOrDefault()
                                    ' The main window is shown once the licence dialog has been answered and closed.
                                    If main Is Nothing OrElse Application.OpenForms.Count > 1 Then Return
                                    ' The window's state is read while it is still open, and
                                    ' closing it lets Run return so the test can go on.
                                    usable = main.cmdLoad.Enabled AndAlso main.cboWindow.Items.Count > 0 AndAlso main.btnIcrement.Checked
                                    closer.Stop()
                                    main.Close()
                                End Sub
        closer.Start()
        Using New DialogAnswers("Continue Evaluation")
            Call New CopyPaste.My.MyApplication().Run({})
        End Using
        ' main was caught by the timer, so its title can still be read after Run has returned.
        Assert.Equal("valmetro List Copy Paste...", main.Text)
        Assert.True(usable)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub
End Class
