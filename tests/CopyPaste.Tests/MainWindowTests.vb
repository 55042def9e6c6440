Imports System.Reflection
Imports CopyPaste

''' <summary>
''' The main window's jobs, after its Load has gone on evaluating. Forms of the test's own stand for
''' the other programs' windows that the list is copied from and pasted into.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new window, whose Load has already been answered in the constructor.
    ''' </summary>
    Private ReadOnly _form As New frmCopyPasteCells()
    ''' <summary>
    ''' These are the windows OpenWindow opens; Dispose closes them with the main window.
    ''' </summary>
    Private ReadOnly _windows As New List(Of Form)

    Public Sub New()
        Using New DialogAnswers("Continue Evaluation")
            ' The Using stops the answering timer as soon as Show returns, after Load has gone on
            ' evaluating.
            _form.Show()
        End Using
    End Sub

    ''' <summary>Opens a window with a text box, which takes what is pasted into it.</summary>
    Private Function OpenWindow(title As String) As TextBox
        Dim window As New Form With {.Text = title}
        Dim box As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill}
        window.Controls.Add(box)
        window.Show()
        _windows.Add(window)
        ' Pumping lets the new window be created and listed before a test looks for it by its
        ' title.
        Pump()
        Return box
    End Function

    ''' <summary>Lets the windows handle the keys and clicks that are queued for them.</summary>
    Private Shared Sub Pump()
        ' Ten rounds of DoEvents with 30 ms sleeps give about 300 ms of message handling. This
        ' also lets the 50 ms answering timer tick.
        For i = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(30)
        Next
    End Sub

    ''' <summary>Clicks the button; a message box it opens is closed, so that the assertions tell.</summary>
    Private Function Click(button As Button) As DialogAnswers
        ' Pump runs inside the Using so that a box opened after the click is still answered. If no
        ' box opens, the OK is simply left unanswered. Messages can still be read after the Using
        ' has ended.
        Using answers As New DialogAnswers("OK")
            button.PerformClick()
            Pump()
            Return answers
        End Using
    End Function

    Private Sub Choose(title As String)
        ' The title is added by hand, so the test does not depend on what Refresh lists.
        _form.cboWindow.Items.Add(title)
        ' Mono reaches no user32.dll, so clsWindow.FocusWindow reports that and is answered.
        Using New DialogAnswers("OK")
            _form.cboWindow.SelectedItem = title
            Pump()
        End Using
    End Sub

    Private Sub LoadFrom(title As String, clipboardText As String)
        ' The clipboard is filled first because its text is what Load turns into items, and
        ' cboWindow's text names the window loaded from.
        Clipboard.SetText(clipboardText)
        _form.cboWindow.Text = title
        Click(_form.cmdLoad)
    End Sub

    Private Sub SetItems(ParamArray items As String())
        _form.lstItems.Items.AddRange(items)
        ' Selecting index 0 also fills txtItem, as SelectingAnItemShowsIt checks.
        _form.lstItems.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub RefreshListsTheWindowsAgainWithoutDuplicates()
        ' No window is titled Closed window, so Refresh must drop it. Two refreshes in a row must
        ' not list any window twice.
        Dim count = _form.cboWindow.Items.Count
        _form.cboWindow.Items.Add("Closed window")
        Click(_form.cmdRefresh)
        Click(_form.cmdRefresh)
        Assert.Equal(count, _form.cboWindow.Items.Count)
        Assert.DoesNotContain("Closed window", _form.cboWindow.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ChoosingAWindowActivatesIt()
        Dim target = OpenWindow("Target").FindForm()
        ' Other is opened last, so Target is not active until Choose activates it.
        OpenWindow("Other")
        Dim activated = 0
        AddHandler target.Activated, Sub() activated += 1
        Choose("Target")
        Assert.True(activated > 0)
    End Sub

    <Fact>
    Public Sub LoadAddsOneTrimmedItemPerLineAndSelectsTheFirst()
        OpenWindow("Notes")
        ' The text splits into " one ", "two" and an empty last line. The expected items show that
        ' each line is trimmed and that the empty one adds nothing.
        LoadFrom("Notes", " one " & vbCrLf & "two" & vbCrLf)
        Assert.Equal({"one", "two"}, _form.lstItems.Items.Cast(Of String)())
        Assert.Equal(0, _form.lstItems.SelectedIndex)
        Assert.Equal("one", _form.txtItem.Text)
    End Sub

    <Theory>
    <InlineData("Book1 - Excel", "Other")>
    <InlineData("Microsoft Excel - Book1", "Other")>
    <InlineData("Sales-2024-01.xlsx - Excel", "Sales")>
    Public Sub LoadActivatesTheExcelWorkbookByItsName(title As String, other As String)
        Dim workbook = OpenWindow(title).FindForm()
        ' In each case the other window is opened last, so the workbook window is activated only
        ' by Load.
        OpenWindow(other)
        Dim activated = 0
        AddHandler workbook.Activated, Sub() activated += 1
        LoadFrom(title, "x" & vbCrLf)
        Assert.True(activated > 0)
    End Sub

    <Fact>
    Public Sub SelectingAnItemShowsIt()
        SetItems("a", "b")
        _form.lstItems.SelectedIndex = 1
        Assert.Equal("b", _form.txtItem.Text)
    End Sub

    <Fact>
    Public Sub CopyMovesOnOnlyWithIncrement()
        SetItems("a", "b", "c")
        ' Load leaves btnIcrement checked, so copying "a" moves the selection from 0 to 1.
        ' Unchecked, "b" is copied and the selection stays at 1.
        Click(_form.cmdCopy)
        Assert.Equal("a", Clipboard.GetText())
        Assert.Equal(1, _form.lstItems.SelectedIndex)
        _form.btnIcrement.Checked = False
        Click(_form.cmdCopy)
        Assert.Equal("b", Clipboard.GetText())
        Assert.Equal(1, _form.lstItems.SelectedIndex)
    End Sub

    <Fact>
    Public Sub PasteSendsTheItemToTheChosenWindowAndMovesOn()
        OpenWindow("Source")
        Dim target = OpenWindow("Target")
        LoadFrom("Source", "a" & vbCrLf & "b" & vbCrLf)
        ' LoadFrom set cboWindow to Source, and Choose moves it to Target, where the item is typed
        ' into the text box.
        Choose("Target")
        Click(_form.cmdPaste)
        Assert.Equal("a", target.Text)
        Assert.Equal(1, _form.lstItems.SelectedIndex)
    End Sub

    <Fact>
    Public Sub PasteIsRefusedIntoTheWindowLoadedFrom()
        OpenWindow("Source")
        LoadFrom("Source", "a" & vbCrLf & "b" & vbCrLf)
        ' Nothing else was chosen, so the paste window is still Source. The message box is
        ' answered by Click's OK, and the selection stays at 0.
        Dim answers = Click(_form.cmdPaste)
        Assert.StartsWith("Copy and paste window cannot be the same", answers.Messages.Single())
        Assert.Equal(0, _form.lstItems.SelectedIndex)
    End Sub

    <Fact>
    Public Sub PasteRepeatsTheLastItem()
        Dim target = OpenWindow("Target")
        Choose("Target")
        SetItems("a", "b")
        _form.lstItems.SelectedIndex = 1
        ' At the last index a paste does not move past the end, so "b" is pasted twice and the
        ' selection stays at 1.
        Click(_form.cmdPaste)
        Click(_form.cmdPaste)
        Assert.Equal("bb", target.Text)
        Assert.Equal(1, _form.lstItems.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListAndTheItem()
        SetItems("a", "b")
        Click(_form.cmdClear)
        Assert.Empty(_form.lstItems.Items)
        Assert.Equal("", _form.txtItem.Text)
    End Sub

    <Fact>
    Public Sub RemoveDuplicatesKeepsFirstOccurrencesInOrderByCase()
        ' b, a, b, A, a becomes b, a, A: the first occurrences are kept in order, and "A" differs
        ' from "a". The selection goes from 3 back to 0.
        SetItems("b", "a", "b", "A", "a")
        _form.lstItems.SelectedIndex = 3
        Click(_form.cmdDuplicates)
        Assert.Equal({"b", "a", "A"}, _form.lstItems.Items.Cast(Of String)())
        Assert.Equal(0, _form.lstItems.SelectedIndex)
    End Sub

    <Fact>
    Public Sub HoveringAButtonShowsItsTooltip()
        Dim tips = {"Manual Copy", "Refresh Window", "Clear list", "Remove Duplicates", "Add to List", "Paste item"}
        Dim buttons = {_form.cmdCopy, _form.cmdRefresh, _form.cmdClear, _form.cmdDuplicates, _form.cmdLoad, _form.cmdPaste}
        ' OnMouseHover is protected, so it is called through reflection to raise the MouseHover
        ' that the form's private toolTip1 handles.
        Dim hover = GetType(Control).GetMethod("OnMouseHover", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim toolTip = CType(GetType(frmCopyPasteCells).GetField("toolTip1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_form), ToolTip)
        ' Mono keeps the shown tip in this window.
        Dim tipWindow = CType(GetType(ToolTip).GetField("tooltip_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(toolTip), Control)
        For i = 0 To buttons.Length - 1
            hover.Invoke(buttons(i), {EventArgs.Empty})
            Assert.Equal(tips(i), tipWindow.Text)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The test's own windows are disposed before the main window.
        For Each window In _windows
            window.Dispose()
        Next
        _form.Dispose()
    End Sub
End Class
