' Manages the printer tree and the custom-printer grid of this form. In TreeView1, printers sit
' under the Forward printers node and description nodes sit under each printer. The tree's check,
' select and key handlers keep it in step with PrintListTv1, a list of CopiesPrinting entries; the
' Add path keeps the ORIGINAL (ΠΡΩΤΟΤΥΠΟ) description out of that list and stores its printer in
' My.Settings.txtDefaultPrinter instead. HALT is shared state that PROTOTIPOExists sets before
' AfterSelect enables buttons. Every message follows btnChangeLanguage: when it reads EN, the
' Greek text is active; otherwise the English text is.
Imports CustomLogger.ErrorLogger
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only user clicks and keystrokes are vetted; checks changed from code arrive with
    ''' TreeViewAction.Unknown and pass untouched. The ORIGINAL node can never be toggled by the
    ''' user, and a printer node (level 1) may only be ticked on when it has exactly two
    ''' descriptions, one of them ORIGINAL. Unticking a printer is never blocked, because both
    ''' printer tests require Checked to still be False.
    ''' </summary>
    Private Sub TreeView1_BeforeCheck(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCheck

        Select Case e.Action
            Case TreeViewAction.ByKeyboard, TreeViewAction.ByMouse
                If e.Node.Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Text = "ORIGINAL" Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If

                If e.Node.Level = 1 Then
                    ' Example: a printer with children ORIGINAL and COPY passes; with COPY and
                    ' EXTRA it is refused here; with three children the next block refuses it.
                    If e.Node.Nodes.Count = 2 And e.Node.Checked = False Then
                        If Not ChildContainsORIGINAL(e) Then
                            e.Cancel = True
                            If btnChangeLanguage.Text = "EN" Then
                                MessageBox.Show("Η λειτουργία της διπλής εκτύπωσης πρέπει να περιέχει το ΠΡΩΤΟΤΥΠΟ", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                MessageBox.Show("The double printing method must contain the ORIGINAL document", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            Exit Sub
                        End If

                    End If

                    ' This runs after the first block and overrides the Cancel value set above for
                    ' any printer that does not have exactly two children.
                    If e.Node.Nodes.Count <> 2 And e.Node.Checked = False Then
                        e.Cancel = True
                        If btnChangeLanguage.Text = "EN" Then
                            MessageBox.Show("Για να ενεργοποιήσετε τη λειτουργία της διπλής εκτύπωσης" & vbCrLf & "σε μία σελίδα, θα πρέπει να προσθέστε ΠΡΩΤΟΤΥΠΟ και ΑΝΤΙΤΥΠΟ" & vbCrLf & "στον επιλεγμένο εκτυπωτή {" & e.Node.Text & "}", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            MessageBox.Show("To activate the double printing feature" & vbCrLf & "in one page, you should add ORIGINAL and COPY DESCRIPTION" & vbCrLf & "to the selected printer {" & e.Node.Text & "}", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        Exit Sub
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Reads items 0 and 1 without a count check; the only caller first ensures the node has
    ''' exactly two children.
    ''' </summary>
    Private Function ChildContainsORIGINAL(e As System.Windows.Forms.TreeViewCancelEventArgs) As Boolean
        If e.Node.Nodes.Item(0).Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Nodes.Item(0).Text = "ORIGINAL" Or (e.Node.Nodes.Item(1).Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Nodes.Item(1).Text = "ORIGINAL") Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        Select Case e.Action
            ' A user's tick of a printer (let through by BeforeCheck) turns double printing on or
            ' off for each entry of that printer in PrintListTv1.
            Case TreeViewAction.ByKeyboard, TreeViewAction.ByMouse
                ' Every entry of the printer gets the flag. The copy is written back at index n so
                ' the list holds the changed value.
                For n As Integer = 0 To PrintListTv1.Count - 1
                    If e.Node.Text = PrintListTv1(n).PrinterName Then
                        Dim TmpCp As CopiesPrinting = PrintListTv1(n)
                        TmpCp.DoublePrinting = e.Node.Checked
                        PrintListTv1(n) = TmpCp
                    End If
                Next
        End Select
    End Sub
    Private Sub TreeView2_AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)
    End Sub
    ''' <summary>
    ''' User checks are allowed only on nodes at level 4 or deeper that are not the ORIGINAL
    ''' description.
    ''' </summary>
    Private Sub TreeView2_BeforeCheck(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs)
        Select Case e.Action
            Case TreeViewAction.ByKeyboard, TreeViewAction.ByMouse
                If e.Node.Level < 4 Or e.Node.Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Text = "ORIGINAL" Then
                    e.Cancel = True
                    Exit Sub
                Else
                    e.Cancel = False
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The result is False on every path, and AfterSelect ignores it; the useful effect is HALT.
    ''' HALT becomes True only when the gathered children include ORIGINAL, a default printer is
    ''' set, and that default is not the node passed in.
    ''' </summary>
    Private Function PROTOTIPOExists(ByVal SelectedNode As String) As Boolean
        Dim TempList As List(Of String) = GetChildren(TreeView1.SelectedNode.Parent, True)
        If TempList.Contains("ΠΡΩΤΟΤΥΠΟ") Or TempList.Contains("ORIGINAL") Then
            If My.Settings.txtDefaultPrinter = "" Then
                HALT = False
                Return False ' Δεν υπάρχει ΠΡΩΤΟΤΥΠΟ
            ElseIf My.Settings.txtDefaultPrinter = SelectedNode Then
                HALT = False
            Else
                HALT = True
            End If
        Else
            HALT = False
        End If
    End Function
    ''' <summary>
    ''' The handler calls PROTOTIPOExists first so HALT is current before any SetButtons call. It
    ''' then configures the text box and buttons by the parent node's title, and highlights the
    ''' node. Root nodes, which have no parent, disable everything and are never highlighted.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        PROTOTIPOExists(e.Node.Text)
        Try
            If e.Node.Parent IsNot Nothing Then
                Select Case e.Node.Parent.Text
                    Case "Εκτυπωτής κατάληψης", "Capture printer"
                        TextBox1.Text = ""
                        TextBox1.Enabled = True
                        SetButtons(False, False, Not HALT)


                    Case "Φορολογικός μηχανισμός", "Signing device"
                        TextBox1.Text = ""
                        TextBox1.Enabled = True
                        SetButtons(False, False, Not HALT)

                    Case "Εκτυπωτές προώθησης", "Forward printers"
                        TextBox1.Text = ""
                        TextBox1.Enabled = True
                        If btnChangeLanguage.Text = "EN" Then
                            btnAddNode.Text = "Προσθήκη"
                        Else
                            btnAddNode.Text = "Add"
                        End If
                        SetButtons(True, False, Not HALT)
                        ' The Set/Unset caption shows whether this printer already holds the
                        ' ORIGINAL description. btnAddNode_Click reads that caption to decide
                        ' which action to take.
                        Dim TempList As List(Of String) = GetChildren(TreeView1.SelectedNode, True)
                        If TempList.Contains("ΠΡΩΤΟΤΥΠΟ") Or TempList.Contains("ORIGINAL") Then
                            btnSetDefault.Text = "Unset default printer"
                        Else
                            btnSetDefault.Text = "Set default printer"
                        End If

                    ' Reached for description nodes. ORIGINAL is read-only, while other
                    ' descriptions switch btnAddNode to Save mode for renaming.
                    Case Else
                        If e.Node.Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Text = "ORIGINAL" Then
                            SetButtons(False, False, Not HALT)
                            TextBox1.Enabled = False
                        Else

                            If btnChangeLanguage.Text = "EN" Then
                                btnAddNode.Text = "Αποθήκευση"
                            Else
                                btnAddNode.Text = "Save"
                            End If

                            btnAddNode.Enabled = True
                            btnDeleteNode.Enabled = True
                            TextBox1.Enabled = True

                        End If

                        TextBox1.Text = e.Node.Text
                        btnSetDefault.Enabled = False
                End Select

                ' ClearBackColors resets only nodes below the roots. This is enough here because a
                ' root is never painted yellow.
                ClearBackColors(TreeView1)
                e.Node.BackColor = Color.Yellow
            Else
                SetButtons(False, False, False)
                TextBox1.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' FindRecursive resets the children of each node it receives, but not that node itself, so the
    ''' top-level nodes keep their colour.
    ''' </summary>
    Private Sub ClearBackColors(ByVal tv As TreeView)
        For Each tNode As TreeNode In tv.Nodes
            FindRecursive(tNode)
        Next
    End Sub
    Private Sub FindRecursive(ByVal tNode As TreeNode)
        For Each tn As TreeNode In tNode.Nodes
            tn.BackColor = Color.Transparent
            FindRecursive(tn)
        Next
    End Sub
    ''' <summary>
    ''' Typed characters are upper-cased, so the KeyUp test also catches "original" typed in lower
    ''' case.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.KeyChar = Char.ToUpper(e.KeyChar)
        If e.KeyChar = vbCr AndAlso btnAddNode.Enabled Then
            ' Enter key pressed, where the button could be clicked
            btnAddNode_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Empty text, or text equal to the ORIGINAL word in either language, disables Add/Save so that
    ''' word can't be entered by hand.
    ''' </summary>
    Private Sub TextBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If TextBox1.Text.Length > 0 And TextBox1.Text <> "ΠΡΩΤΟΤΥΠΟ" And TextBox1.Text <> "ORIGINAL" Then
            btnAddNode.Enabled = True
        Else
            btnAddNode.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Acts according to btnAddNode's caption: Add/Προσθήκη adds a description, or removes it if
    ''' one with that text already exists; Save/Αποθήκευση renames the selected description. A null
    ''' sender (the Enter key) takes the text box contents.
    ''' </summary>
    Private Sub btnAddNode_Click(sender As Object, e As EventArgs) Handles btnAddNode.Click
        Dim Copy_Original As String = ""
        If sender IsNot Nothing Then
            ' A sender captioned Set or Unset default printer toggles the ORIGINAL description in
            ' the current language and flips that caption.
            If sender.text = "Set default printer" Then
                If btnChangeLanguage.Text = "EN" Then
                    Copy_Original = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    Copy_Original = "ORIGINAL"
                End If
                btnSetDefault.Text = "Unset default printer"
            ElseIf sender.text = "Unset default printer" Then
                If btnChangeLanguage.Text = "EN" Then
                    Copy_Original = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    Copy_Original = "ORIGINAL"
                End If
                btnSetDefault.Text = "Set default printer"
            Else
                Copy_Original = Me.TextBox1.Text
            End If
        Else
            Copy_Original = Me.TextBox1.Text
        End If

        Select Case _
        btnAddNode.Text
            Case "Προσθήκη", "Add"
                ' SelectByText sets NodeFound. If the text is absent, the branch adds it; if it
                ' exists, the branch removes the selected node.
                SelectByText(Copy_Original, Me.TreeView1, -1)
                If NodeFound = False Then
                    If Copy_Original <> "" Then
                        ' Νέα τιμή στο αριστερό παράθυρο
                        Dim Adding As New TreeNode
                        Adding.Text = Copy_Original
                        Adding.Checked = True
                        Me.TreeView1.SelectedNode.Nodes.Add(Adding)
                        Dim Printoptions As New CopiesPrinting

                        Printoptions.PrinterName = TreeView1.SelectedNode.Text
                        Printoptions.Description = Copy_Original
                        Printoptions.SignIt = True
                        ' And binds tighter than OrElse. In the Greek UI (Προσθήκη) with
                        ' ΠΡΩΤΟΤΥΠΟ, both halves are false; in the English UI (Add) with ORIGINAL,
                        ' both are false too. So the ORIGINAL word of the active language always
                        ' goes to the Else branch.
                        If Copy_Original <> "ΠΡΩΤΟΤΥΠΟ" And btnAddNode.Text = "Προσθήκη" OrElse Copy_Original <> "ORIGINAL" And btnAddNode.Text = "Add" Then
                            PrintListTv1.Add(Printoptions)
                        Else ' όταν πάω να πρόσθεσω ΠΡΩΤΟΤΥΠΟ.
                            My.Settings.txtDefaultPrinter = Printoptions.PrinterName
                        End If

                        TextBox1.Clear()
                    End If
                Else
                    ' A printer with two descriptions was a double-printing pair. Setting Checked
                    ' from code is ignored by AfterCheck, so DoublePrinting is cleared explicitly.
                    If TreeView1.SelectedNode.Parent.Nodes.Count = 2 Then
                        TreeView1.SelectedNode.Parent.Checked = False
                        ClearDoublePrinting(TreeView1.SelectedNode.Parent.Text)
                    End If
                    ' Its list entry goes too, as with the delete button (ORIGINAL has none).
                    PrintListTv1.RemoveAll(Function(P) P.Description = Copy_Original)
                    TreeView1.SelectedNode.Remove()
                    ' Removing ORIGINAL also clears the stored default printer, so no printer
                    ' counts as default afterwards.
                    If Copy_Original = "ΠΡΩΤΟΤΥΠΟ" Or Copy_Original = "ORIGINAL" Then
                        My.Settings.txtDefaultPrinter = ""
                        v_ForwardPrinter = ""
                    End If
                End If
            Case "Αποθήκευση", "Save"
                ' Any entry already using the new text blocks the rename. Saving an unchanged name
                ' is blocked the same way.
                For i As Integer = 0 To PrintListTv1.Count - 1
                    If PrintListTv1(i).Description = TextBox1.Text Then
                        If btnChangeLanguage.Text = "EN" Then
                            MessageBox.Show("Η περιγραφή " & TextBox1.Text & " υπάρχει ήδη.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            MessageBox.Show("The description " & TextBox1.Text & " already exists.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        Exit Sub
                    End If
                Next

                ' Only the first entry whose description equals the node's current text is
                ' replaced, at the same index. Exit For stops the loop right after RemoveAt shifts
                ' the list.
                For i As Integer = 0 To PrintListTv1.Count - 1
                    If PrintListTv1.Item(i).Description = TreeView1.SelectedNode.Text Then
                        Dim PrinterName As String = PrintListTv1.Item(i).PrinterName
                        PrintListTv1.RemoveAt(i)
                        Dim Printoptions As New CopiesPrinting
                        Printoptions.PrinterName = PrinterName
                        Printoptions.Description = Copy_Original
                        ' Only PrinterName, Description and SignIt are set on the new entry; its
                        ' other members keep the values of a freshly created CopiesPrinting.
                        Printoptions.SignIt = TreeView1.SelectedNode.Checked


                        ' In Save mode the button never reads Προσθήκη, so only the second half
                        ' counts. An empty or "ORIGINAL" new name drops the entry instead of
                        ' reinserting it.
                        If Copy_Original <> "ΠΡΩΤΟΤΥΠΟ" And btnAddNode.Text = "Προσθήκη" OrElse Copy_Original <> "ORIGINAL" And Copy_Original.Length > 0 Then
                            PrintListTv1.Insert(i, Printoptions)
                        End If
                        Exit For
                    End If
                Next

                If Copy_Original <> "" Then
                    TreeView1.SelectedNode.Text = Copy_Original
                End If
            Case Else
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Rebuilds the first entry found for the printer with DoublePrinting off and moves it to the
    ''' end of the list. Exit For ends the loop before the removal can shift later indexes.
    ''' </summary>
    Private Sub ClearDoublePrinting(ByVal NodeName As String)
        For i As Integer = 0 To PrintListTv1.Count - 1
            If PrintListTv1.Item(i).PrinterName = NodeName Then
                Dim TempList As New List(Of CopiesPrinting)(PrintListTv1)

                Dim Printoptions As New CopiesPrinting
                Printoptions.PrinterName = PrintListTv1.Item(i).PrinterName
                Printoptions.Description = PrintListTv1.Item(i).Description
                Printoptions.SignIt = PrintListTv1.Item(i).SignIt
                Printoptions.Keyword = PrintListTv1.Item(i).Keyword
                Printoptions.DoublePrinting = False
                PrintListTv1.RemoveAt(i)
                PrintListTv1.Add(Printoptions)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' After confirmation, removes the first entry whose description matches the selected node,
    ''' along with the node itself. A node with no matching entry, such as ORIGINAL, is left in
    ''' place.
    ''' </summary>
    Private Sub btnDeleteNode_Click(sender As Object, e As EventArgs) Handles btnDeleteNode.Click
        Dim Language As String
        If btnChangeLanguage.Text = "EN" Then
            Language = "Να γίνει διαγραφή της περιγραφής " & Me.TreeView1.SelectedNode.Text & ";"
        Else
            Language = "Do you wish to delete the " & Me.TreeView1.SelectedNode.Text & " description?"
        End If
        Dim Choice As Windows.Forms.DialogResult = MessageBox.Show(Language, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case Choice
            Case Windows.Forms.DialogResult.Yes
                For i As Integer = 0 To PrintListTv1.Count - 1
                    If PrintListTv1.Item(i).Description = TreeView1.SelectedNode.Text Then
                        PrintListTv1.RemoveAt(i)
                        ' As in btnAddNode_Click, losing one of two descriptions ends double
                        ' printing. The uncheck comes from code, so AfterCheck does not react to
                        ' it.
                        If TreeView1.SelectedNode.Parent.Nodes.Count = 2 Then
                            TreeView1.SelectedNode.Parent.Checked = False
                        End If
                        TreeView1.SelectedNode.Remove()
                        Exit For
                    End If
                Next
            Case Windows.Forms.DialogResult.No

        End Select

    End Sub
    ''' <summary>
    ''' With the extra device enabled, a serial number is required and CheckConnection(True) must
    ''' succeed before saving; otherwise the printer is saved directly.
    ''' </summary>
    Private Sub btnAddCustomPrinter1_Click(sender As Object, e As EventArgs) Handles btnAddCustomPrinter1.Click
        If chkUseExtraDevice.Checked = True Then
            If txtSerialNumber1.Text.Length < 1 Then
                If btnChangeLanguage.Text = "EN" Then
                    MessageBox.Show("Παρακαλώ ελέξτε τον σειριακό αριθμό της εφαρμογής", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("Please check the application serial number", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                txtSerialNumber1.Focus()
                Exit Sub
            Else
                If CheckConnection(True) Then
                    AddEditPrinter()
                End If
            End If
        Else
            AddEditPrinter()
        End If
    End Sub
    ''' <summary>
    ''' Captions other than the four listed do nothing.
    ''' </summary>
    Private Sub AddEditPrinter()
        Select Case btnAddCustomPrinter1.Text
            Case "Save", "Αποθήκευση"
                AddPrinter(AdvancedOperation.Edit)
            Case "Add", "Προσθήκη"
                AddPrinter(AdvancedOperation.Add)
        End Select

    End Sub
    ''' <summary>
    ''' Finds the highest N among printer ports named like ...DefaultN.xps, matching "default"
    ''' without regard to case. Example: ports Default3.xps and Default12.xps give 12.
    ''' </summary>
    Private Function LatestPrinterPort() As String
        Dim PrintMaster1 As New PRNADMINLib.PrintMaster
        Dim CurrentPort As String = ""
        Dim portname As String = ""
        Dim pornames As New List(Of Integer)
        Dim Offsetframe As Integer = 0
        Dim EndBracket As Integer = 0
        For Each pport As PRNADMINLib.Port In PrintMaster1.Ports
            CurrentPort = pport.PortName
            If CurrentPort.ToLower.Contains("default") Then
                Offsetframe = CurrentPort.ToString.ToLower.IndexOf("default") + 7
                If Offsetframe = -1 Then Continue For
                EndBracket = CurrentPort.ToString.ToLower.IndexOf(".xps")
                If EndBracket = -1 Then Continue For
                ' The number is the text between the end of "default" (index + 7) and the first
                ' ".xps". Text that is not a number makes Convert.ToInt32 throw.
                portname = CurrentPort.Substring(Offsetframe, EndBracket - Offsetframe)
                ' A bare Default.xps counts as 0.
                If portname = "" Then
                    portname = 0
                End If
                pornames.Add(Convert.ToInt32(portname))
            End If
        Next
        pornames.Sort()
        ' The list is sorted, so the last item is the highest number. With no matching port yet
        ' the number is 0, and the grid's row count decides.
        If pornames.Count = 0 Then Return 0
        Return pornames(pornames.Count - 1)
    End Function
    ''' <summary>
    ''' Works out the XPS output path, passes the form's fields to AddNodeToPrintersFile, and
    ''' refreshes the combo, ports and grid only if that call succeeds.
    ''' </summary>
    Private Sub AddPrinter(Operation As AdvancedOperation)
        Dim TempFilename As String = ""
        If Operation = AdvancedOperation.Add Then
            ' The next number is one past the larger of the grid row count and the highest port
            ' number. Example: 3 rows and Default5.xps give Default6.xps; 4 rows and Default2.xps
            ' give Default5.xps.
            Dim xx As Integer = gridPrinters1.RowCount ' Find The latest added 
            Dim yy As Integer = LatestPrinterPort()
            Dim zz As Integer
            If yy > xx Then
                zz = yy
            Else
                zz = xx
            End If
            TempFilename = I_STRING.AppendTailSlash(My.Settings.txtReadFromDir) + "Default" + CStr(zz + 1) + ".xps"
        Else
            If Me.gridPrinters1.CurrentRow IsNot Nothing Then
                Dim SelectRow As Integer = gridPrinters1.CurrentRow.Index
                ' Edit keeps the row's own number: stripping the read folder plus "Default" and
                ' ".xps" from C:\in\Default7.xps leaves 7. With no current row, TempFilename stays
                ' empty and is still passed on.
                Dim aaa As String = gridPrinters1.Item("OutputFile", SelectRow).Value.ToString().Replace(I_STRING.AppendTailSlash(My.Settings.txtReadFromDir) + "Default", "").Replace(".xps", "")
                Dim xx As Integer = Convert.ToInt32(aaa)
                TempFilename = I_STRING.AppendTailSlash(My.Settings.txtReadFromDir) + "Default" + CStr(xx) + ".xps"
            End If
        End If
        ' On success, the custom-printer button returns to Add mode in the active language, and
        ' txtFiliki1 is enabled again.
        If AddNodeToPrintersFile(Operation, Me.txtFiliki1.Text, Me.cmbFwdPrinterCust1.Text, TempFilename, Me.txtCopiesAdvanced1.Text, Me.cmbCapturePortCust1.Text, Me.chkEscapeToLaserCust1.Checked, Me.cmbFwdPortCust1.Text, Me.txtSpecialAdvanced1.Text) Then
            populateCombo()
            PopulatePorts()
            LoadPrintersToGrid()
            Me.txtFiliki1.Enabled = True
            If btnChangeLanguage.Text = "EN" Then
                btnAddCustomPrinter1.Text = "Προσθήκη"
            Else
                btnAddCustomPrinter1.Text = "Add"
            End If

        End If

    End Sub

End Class
