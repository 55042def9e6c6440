''' <summary>
''' Moves a list of values from one window to another using the clipboard and simulated keystrokes.
''' Load sends Ctrl+C to the chosen source window and splits the clipboard text into rows of
''' lstItems. Selecting a row mirrors it into txtItem. Copy and Paste put txtItem on the clipboard
''' and, when the increment toggle is on, step the list to the next row; Paste then activates the
''' target window and sends Ctrl+V. The cboWindow titles come from running processes, strWin and
''' strCopyWin hold the target and source titles, and a licence check on load can disable most
''' controls before the list is filled.
''' </summary>
Public Class frmCopyPasteCells
    ''' <summary>
    ''' Title last picked in cboWindow; Load and Paste both activate it, so it is the source during
    ''' Load and becomes the paste target once another window is picked.
    ''' </summary>
    Dim strWin As String
    ''' <summary>
    ''' Title Load copied from; Paste refuses while the combo still shows it.
    ''' </summary>
    Dim strCopyWin As String
    Dim strSelection As String
    ''' <summary>
    ''' Index one past the current row, computed before advancing; the selection only moves when it
    ''' is still inside the list.
    ''' </summary>
    Dim intSelection As Integer
    ''' <summary>
    ''' Mirrors btnIcrement; when True, Copy and Paste advance the list selection after copying.
    ''' </summary>
    Dim blnIndex As Boolean
    ''' <summary>
    ''' One shared ToolTip serves every MouseHover handler below.
    ''' </summary>
    Dim toolTip1 As New ToolTip()
    ''' <summary>
    ''' Activates the source window, sends Ctrl+C, waits, reads the clipboard, sends Esc to the same
    ''' window and splits the text into lines. Items are appended, so repeated loads grow the list.
    ''' </summary>
    Private Sub cmdLoad_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoad.Click

        Dim i As Integer
        Dim strCellsItems() As String
        Dim strExcelItems() As String
        Dim strExcelWBName As String = Nothing
        Dim strText As String
        Try


            strWin = Trim(cboWindow.Text)
            strCopyWin = strWin

            ' Excel titles are split on " - ", so a hyphen within the workbook name is kept, and the
            ' first part without " Excel" is taken as the workbook name. For example,
            ' "Microsoft Excel - Book1" gives "Microsoft Excel" and "Book1", so "Book1" is activated.
            If InStr(strWin, " Excel", CompareMethod.Text) > 0 Then
                strExcelItems = Split(strWin, " - ")
                For i = 0 To UBound(strExcelItems)
                    If InStr(strExcelItems(i), " Excel", CompareMethod.Text) = 0 Then 'get rid of the word excel
                        strExcelWBName = Trim(strExcelItems(i))
                        ActivateWindow(strExcelWBName)
                        Exit For
                    End If
                Next i

            ElseIf InStr(strWin, "Excel", CompareMethod.Text) = 0 Then
                AppActivate(strWin)
            End If
            ' SendKeys.Send does not wait for the target; the 350 ms sleep gives the source
            ' application time to fill the clipboard before it is read.
            SendKeys.Send("^c")

            Threading.Thread.Sleep(350)

            ' ClipboardText gives Nothing when the clipboard holds no text; the split then yields
            ' one element and the loop below runs zero times.
            strText = ClipboardText()
            SendKeys.Send("{ESC}")
            Threading.Thread.Sleep(100)


            strCellsItems = Split(strText, vbCrLf)


            ' The loop stops before the last split element: "A\r\nB\r\n" splits into "A", "B", ""
            ' and only "A" and "B" are added.
            For i = 0 To UBound(strCellsItems) - 1
                lstItems.Items.Add(Trim(strCellsItems(i)))
            Next i
            With lstItems
                If .Items.Count > 0 Then
                    ' Selecting row 0 raises SelectedIndexChanged, which fills txtItem with that
                    ' row.
                    .SelectedIndex = 0
                End If
            End With
            Erase strCellsItems
        Catch ex As Exception
            ' Any failure here, including AppActivate not finding the title, ends up in this
            ' message.
            MsgBox("Error: " & ex.Message & vbCrLf & "Regarding this error: " & vbCrLf & "If the correct window name has been selected in the drop box then try closing and re-opening the program")
        End Try
    End Sub

    ''' <summary>
    ''' Activates the window whose title is, starts with or ends with strWindowName; a failure goes
    ''' to the caller's Catch.
    ''' </summary>
    Private Sub ActivateWindow(ByVal strWindowName As String)
        AppActivate(strWindowName)
    End Sub

    ''' <summary>
    ''' Reads plain text only; any other clipboard content leaves the result Nothing.
    ''' </summary>
    Private Function ClipboardText() As String
        Dim s As String = Nothing

        If Clipboard.ContainsText(TextDataFormat.Text) Then
            s = Clipboard.GetText(TextDataFormat.Text)
        End If

        Return s
    End Function
    Private Sub cmdClear_Click(sender As System.Object, e As System.EventArgs) Handles cmdClear.Click

        Try
            lstItems.Items.Clear()
            txtItem.Clear()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Keeps txtItem, strSelection and intSelection in step with the selected row. The body does
    ''' not use i, so each pass writes the same values, and with no selection nothing changes.
    ''' </summary>
    Private Sub lstItems_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        Dim i As Integer
        Try
            With lstItems
                For i = 0 To .Items.Count - 1
                    If .SelectedItems.Count > 0 Then
                        txtItem.Text = Trim(CStr(.SelectedItem))
                        strSelection = txtItem.Text
                        intSelection = .SelectedIndex
                    End If
                Next
            End With
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The licence check runs first; if it cancels, controls are disabled and the method returns
    ''' before the window list is filled. An exception from the check is only reported, and loading
    ''' continues.
    ''' </summary>
    Private Sub frmCopyPasteCells_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim oLicense As New EvaluateLic
            oLicense.Evaluate()
            If oLicense.blnCancel Then
                cmdPaste.Enabled = False
                cboWindow.Enabled = False
                cmdRefresh.Enabled = False
                cmdLoad.Enabled = False
                btnIcrement.Enabled = False
                cmdClear.Enabled = False
                cmdCopy.Enabled = False
                Dim intMsgBox As Integer
                ' Answering yes opens the purchase page in the default browser.
                intMsgBox = MsgBox("If you wish to continue using 'valmetro List Copy Paste'" & vbCrLf & "Then you will need to purchase a licence key" & vbCrLf & "Buy a Licence Key...", vbQuestion + vbYesNo)
                If intMsgBox = vbYes Then
                    Process.Start("http://www.valmetro.com.au/buy.html")
                End If
                Return
            End If
        Catch ex As Exception
            MsgBox("Error loading Authentication" & ex.Message)
        End Try

        'reload windows
        Try
            Call reloadWindowNames()
            btnIcrement.Checked = True
            ' Set directly as well, so blnIndex is True whether or not setting Checked raised
            ' CheckedChanged.
            blnIndex = True
        Catch ex As Exception
            MsgBox("Error loading Application :" & ex.Message)
        End Try
    End Sub

    Private Sub closeForm()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds the title of every process that has a main window title; nothing is cleared here, and
    ''' two windows with the same title give two identical entries.
    ''' </summary>
    Private Sub reloadWindowNames()
        Dim k As System.Diagnostics.Process
        Try
            For Each k In Process.GetProcesses

                If k.MainWindowTitle <> vbNullString Then
                    cboWindow.Items.Add(k.MainWindowTitle)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdPaste_Click(sender As System.Object, e As System.EventArgs) Handles cmdPaste.Click
        Try
            cmdLoad.Enabled = True
            ' Titles are compared trimmed; before any Load strCopyWin is Nothing, which Trim turns
            ' into "", so then only an empty combo is rejected.
            If Trim(cboWindow.Text) = Trim(strCopyWin) Then
                MsgBox("Copy and paste window cannot be the same" & vbCrLf & "Please select another window from dropbox", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The item is copied before the selection moves, so the current row is pasted while
            ' txtItem already shows the next. With rows A, B, C and A selected: A is copied, B is
            ' selected, A is pasted. On row C the next index 3 exceeds 2 and the selection stays.
            With txtItem
                .SelectAll()
                .Copy()
                If blnIndex Then
                    intSelection = (lstItems.SelectedIndex) + 1
                    If intSelection <= lstItems.Items.Count - 1 Then
                        lstItems.SelectedIndex = intSelection
                    End If
                End If
            End With
            ' Focus goes to strWin, the title last picked in the combo, so Ctrl+V lands there.
            AppActivate(strWin)
            SendKeys.Send("^v")


        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the picked window forward at once and records it as strWin for the next Paste.
    ''' </summary>
    Private Sub cboWindow_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboWindow.SelectedIndexChanged
        Dim objActWin As clsWindow
        Try

            objActWin = New clsWindow


            strWin = Trim(cboWindow.Text)


            Call ActivateWindow(strWin)
            ' The window is activated by title through AppActivate before clsWindow.FocusWindow is
            ' called with the same title.
            objActWin.FocusWindow(strWin, Nothing)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs even after an error and stores the untrimmed text, so strWin always takes the
        ' picked title.
        strWin = cboWindow.Text
    End Sub


    Private Sub cmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefresh.Click
        ' Cleared first because reloadWindowNames only adds, which would repeat every title.
        cboWindow.Items.Clear()
        Call reloadWindowNames()
    End Sub

    Private Sub btnIcrement_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles btnIcrement.CheckedChanged

        Try
            ' blnIndex follows the toggle, and the two branches cover both states.
            If btnIcrement.Checked Then
                blnIndex = True
            ElseIf btnIcrement.Checked = False Then
                blnIndex = False
            End If

        Catch ex As Exception
            Call MsgBox("Error determining incrememt:" & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Copies txtItem without pasting; with increment on it advances the row exactly as Paste does.
    ''' </summary>
    Private Sub cmdCopy_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopy.Click
        Try
            If blnIndex Then
                With txtItem
                    .SelectAll()
                    .Copy()
                End With
                intSelection = (lstItems.SelectedIndex) + 1
                If intSelection <= lstItems.Items.Count - 1 Then
                    lstItems.SelectedIndex = intSelection
                End If
            Else
                With txtItem
                    .SelectAll()
                    .Copy()
                End With

            End If

        Catch ex As Exception
            MsgBox("Manual Copy Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each hover handler shows a fixed label over its own button through the shared toolTip1.
    ''' </summary>
    Private Sub cmdCopy_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopy.MouseHover
        Try
            toolTip1.Show("Manual Copy", cmdCopy)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try
    End Sub
    Private Sub cmdRefresh_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefresh.MouseHover
        Try
            toolTip1.Show("Refresh Window", cmdRefresh)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try
    End Sub
    Private Sub cmdClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.MouseHover
        Try
            toolTip1.Show("Clear list", cmdClear)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try

    End Sub
    Private Sub cmdDuplicates_Click(sender As System.Object, e As System.EventArgs) Handles cmdDuplicates.Click
        Dim vList As List(Of String)
        Dim vListT As List(Of String)
        Dim i As Integer
        Try


            vListT = New List(Of String)
            For i = 0 To lstItems.Items.Count - 1
                vListT.Add(CStr(lstItems.Items(i)))
            Next
            ' Distinct compares strings case-sensitively, so "a", "A", "a" leaves "a" and "A".
            vList = vListT.Distinct().ToList

            lstItems.Items.Clear()

            For Each Item As String In vList
                lstItems.Items.Add(Item)
            Next

            With lstItems
                If .Items.Count > 0 Then
                    ' Reselecting row 0 makes txtItem show the first remaining item.
                    .SelectedIndex = 0
                End If
            End With


        Catch ex As Exception
            MsgBox("Error Removing Duplictes " & ex.Message)
        End Try

    End Sub
    Private Sub cmdDuplicates_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDuplicates.MouseHover
        Try
            toolTip1.Show("Remove Duplicates", cmdDuplicates)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try
    End Sub

    Private Sub cmdLoad_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoad.MouseHover
        Try
            ' This label belongs to Load, which appends to the list rather than replacing it.
            toolTip1.Show("Add to List", cmdLoad)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try
    End Sub

    Private Sub cmdPaste_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPaste.MouseHover
        Try
            toolTip1.Show("Paste item", cmdPaste)
        Catch ex As Exception
            MsgBox("Tool Tip Error : " & ex.Message)
        End Try
    End Sub
End Class
