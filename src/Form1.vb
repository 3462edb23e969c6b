''' <summary>
''' A window that builds a tree of TreeNodeEx nodes when a button is clicked, and shows the selected
''' node's text and ID in two text boxes. On each click, btnAdd_Click adds one root if the tree is
''' empty; otherwise it adds ten numbered children under the selected node. Every new node takes the
''' next value of the form-wide counter _ID. tvwDialog_AfterSelect reads that ID back by casting the
''' selected node to TreeNodeEx, so every node in the tree has to be of that type. Each remaining
''' tvwDialog handler only writes its own name to the console, which shows the order in which the
''' tree view raises its events.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Running counter shared by every click of btnAdd. It is incremented before each node is
    ''' built, so the first node gets 1 and later nodes get strictly increasing, unique IDs. Nothing
    ''' in this class resets or lowers it.
    ''' </summary>
    Private _ID As Integer

#Region "Button Handlers"

    ''' <summary>
    ''' Either seeds the tree with a single root or adds a batch of ten children to the selected
    ''' node. Node text encodes where the parent sits, and each node gets its own ID from _ID.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim i As Integer
        Dim lNewNode As TreeNodeEx
        Dim sText As String

        With Me.tvwDialog
            ' GetNodeCount(True) counts nodes at every depth, so only a truly empty tree takes the
            ' root branch. Once a root exists, every later click adds children instead.
            Select Case tvwDialog.GetNodeCount(True)
                Case 0
                    _ID += 1
                    ' Built with the same numeric arguments that the loop below passes for every
                    ' child, so the root and its descendants are constructed alike.
                    lNewNode = New TreeNodeEx("Root", 0, 2)
                    With lNewNode
                        .ID = _ID
                    End With
                    .Nodes.Add(lNewNode)
                    ' Selecting the root raises AfterSelect, so the text boxes show "Root" and 1
                    ' at once. It also gives the next click a SelectedNode to add children to.
                    .SelectedNode = .Nodes.Item(0)
                Case Else
                    ' This branch works on SelectedNode and needs one to be set. The root branch
                    ' above selects the node it creates, so the usual click sequence meets this.
                    With .SelectedNode
                        ' A nested node passes on its own text, and a top-level node passes its
                        ' FullPath. For a node with no parent, FullPath is just its text, so both
                        ' cases start from the node's text.
                        If Not .Parent Is Nothing Then
                            Console.WriteLine("Index = {0}, Parent = {1}", .Index.ToString, .Parent.Text)
                            sText = .Text
                        Else
                            sText = .FullPath
                        End If

                        ' Appends the separator and the node's 1-based position among its
                        ' siblings. Example with the default separator "\": with Root selected
                        ' (index 0), the prefix is "Root\1-". With "Root\1-3" selected (index 2),
                        ' it is "Root\1-3\3-".
                        sText &= Me.tvwDialog.PathSeparator & (.Index + 1).ToString & "-"

                        ' Ten children per click. The child count is read again on each pass, so
                        ' each name is one higher than the last.
                        For i = 1 To 10
                            _ID += 1
                            ' GetNodeCount(False) counts only direct children, and it is read
                            ' before the Add. The first click on Root therefore gives "Root\1-1"
                            ' to "Root\1-10", and a second click continues with "Root\1-11" to
                            ' "Root\1-20".
                            lNewNode = New TreeNodeEx(sText & CStr(.GetNodeCount(False) + 1), 0, 2)
                            With .Nodes
                                ' The node joins the tree before EnsureVisible runs, because
                                ' EnsureVisible can only expand ancestors and scroll to a node
                                ' that is already in the tree.
                                .Add(lNewNode)

                                With lNewNode
                                    .ID = _ID
                                    ' Expands the selected node and scrolls so that each new child
                                    ' in turn comes into view. The selection does not change, so
                                    ' AfterSelect is not raised here.
                                    .EnsureVisible()
                                End With
                            End With
                        Next
                    End With
            End Select
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Copies the newly selected node's text and ID into the text boxes. The CType cast throws
    ''' InvalidCastException for any node that is not a TreeNodeEx; every node added by btnAdd_Click
    ''' is one. Example: right after the first click, txtName shows "Root" and txtID shows "1".
    ''' </summary>
    Private Sub tvwDialog_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDialog.AfterSelect
        Console.WriteLine("tvwDialog_AfterSelect")

        With Me.tvwDialog.SelectedNode
            Me.txtName.Text = .Text
            ' ID is an Integer on TreeNodeEx, so CStr turns it into the text the box needs.
            Me.txtID.Text = CStr(CType(Me.tvwDialog.SelectedNode, TreeNodeEx).ID)
            Console.WriteLine("Sel Node = {0}, ID = {1}", .Text, CType(Me.tvwDialog.SelectedNode, TreeNodeEx).ID)
        End With
    End Sub

    ''' <summary>
    ''' Tree view event tracers follow. None of them changes its event arguments, so each event
    ''' keeps its default outcome and the console records only the order of events.
    ''' </summary>
    Private Sub tvwDialog_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwDialog.MouseWheel
        Console.WriteLine("tvwDialog_MouseWheel")
    End Sub

    Private Sub tvwDialog_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.GotFocus
        Console.WriteLine("tvwDialog_GotFocus")
    End Sub

    Private Sub tvwDialog_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles tvwDialog.ControlAdded
        Console.WriteLine("tvwDialog_ControlAdded")
    End Sub

    Private Sub tvwDialog_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.HandleCreated
        Console.WriteLine("tvwDialog_HandleCreated")
    End Sub

    Private Sub tvwDialog_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.LostFocus
        Console.WriteLine("tvwDialog_LostFocus")
    End Sub

    ''' <summary>
    ''' Raised for every pointer movement over the tree, so this line can flood the console and bury
    ''' the other traces.
    ''' </summary>
    Private Sub tvwDialog_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwDialog.MouseMove
        Console.WriteLine("tvwDialog_MouseMove")
    End Sub

    Private Sub tvwDialog_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.MouseEnter
        Console.WriteLine("tvwDialog_MouseEnter")
    End Sub

    ''' <summary>
    ''' GiveFeedback and QueryContinueDrag fire only while a drag started with tvwDialog as its
    ''' source is in progress. ItemDrag below never starts one.
    ''' </summary>
    Private Sub tvwDialog_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles tvwDialog.GiveFeedback
        Console.WriteLine("tvwDialog_GiveFeedback")
    End Sub

    Private Sub tvwDialog_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.SizeChanged
        Console.WriteLine("tvwDialog_SizeChanged")
    End Sub

    Private Sub tvwDialog_RightToLeftChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.RightToLeftChanged
        Console.WriteLine("tvwDialog_RightToLeftChanged")
    End Sub

    Private Sub tvwDialog_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.SystemColorsChanged
        Console.WriteLine("tvwDialog_SystemColorsChanged")
    End Sub

    Private Sub tvwDialog_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDialog.AfterCheck
        Console.WriteLine("tvwDialog_AfterCheck")
    End Sub

    Private Sub tvwDialog_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.MouseHover
        Console.WriteLine("tvwDialog_MouseHover")
    End Sub

    Private Sub tvwDialog_ControlRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles tvwDialog.ControlRemoved
        Console.WriteLine("tvwDialog_ControlRemoved")
    End Sub

    Private Sub tvwDialog_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.ImeModeChanged
        Console.WriteLine("tvwDialog_ImeModeChanged")
    End Sub

    Private Sub tvwDialog_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.DoubleClick
        Console.WriteLine("tvwDialog_DoubleClick")
    End Sub

    Private Sub tvwDialog_CursorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.CursorChanged
        Console.WriteLine("tvwDialog_CursorChanged")
    End Sub

    Private Sub tvwDialog_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.ParentChanged
        Console.WriteLine("tvwDialog_ParentChanged")
    End Sub

    Private Sub tvwDialog_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.DockChanged
        Console.WriteLine("tvwDialog_DockChanged")
    End Sub

    ''' <summary>
    ''' Raised whenever part of the control needs repainting, including the scrolling caused by
    ''' EnsureVisible in btnAdd_Click.
    ''' </summary>
    Private Sub tvwDialog_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles tvwDialog.Invalidated
        Console.WriteLine("tvwDialog_Invalidated")
    End Sub

    Private Sub tvwDialog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Leave
        Console.WriteLine("tvwDialog_Leave")
    End Sub

    ''' <summary>
    ''' hlpevent.Handled is left False, so the help request still goes on to the parent controls.
    ''' </summary>
    Private Sub tvwDialog_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles tvwDialog.HelpRequested
        Console.WriteLine("tvwDialog_HelpRequested")
    End Sub

    ''' <summary>
    ''' BeforeLabelEdit and AfterLabelEdit fire only when the tree view allows label editing.
    ''' e.Cancel is left False, so an edit goes ahead and an edited text is not copied to txtName
    ''' until the node is selected again.
    ''' </summary>
    Private Sub tvwDialog_BeforeLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwDialog.BeforeLabelEdit
        Console.WriteLine("tvwDialog_BeforeLabelEdit")
    End Sub

    Private Sub tvwDialog_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwDialog.MouseUp
        Console.WriteLine("tvwDialog_MouseUp")
    End Sub

    Private Sub tvwDialog_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwDialog.DragEnter
        Console.WriteLine("tvwDialog_DragEnter")
    End Sub

    Private Sub tvwDialog_QueryAccessibilityHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles tvwDialog.QueryAccessibilityHelp
        Console.WriteLine("tvwDialog_QueryAccessibilityHelp")
    End Sub

    Private Sub tvwDialog_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles tvwDialog.ChangeUICues
        Console.WriteLine("tvwDialog_ChangeUICues")
    End Sub

    Private Sub tvwDialog_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.BackColorChanged
        Console.WriteLine("tvwDialog_BackColorChanged")
    End Sub

    Private Sub tvwDialog_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.EnabledChanged
        Console.WriteLine("tvwDialog_EnabledChanged")
    End Sub

    Private Sub tvwDialog_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.MouseLeave
        Console.WriteLine("tvwDialog_MouseLeave")
    End Sub

    ''' <summary>
    ''' e.Cancel is left False, so the collapse goes ahead and AfterCollapse follows.
    ''' </summary>
    Private Sub tvwDialog_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwDialog.BeforeCollapse
        Console.WriteLine("tvwDialog_BeforeCollapse")
    End Sub

    Private Sub tvwDialog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Disposed
        Console.WriteLine("tvwDialog_Disposed")
    End Sub

    Private Sub tvwDialog_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.HandleDestroyed
        Console.WriteLine("tvwDialog_HandleDestroyed")
    End Sub

    Private Sub tvwDialog_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.LocationChanged
        Console.WriteLine("tvwDialog_LocationChanged")
    End Sub

    Private Sub tvwDialog_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwDialog.AfterLabelEdit
        Console.WriteLine("tvwDialog_AfterLabelEdit")
    End Sub

    Private Sub tvwDialog_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.Resize
        Console.WriteLine("tvwDialog_Resize")
    End Sub

    ''' <summary>
    ''' Raised when EnsureVisible in btnAdd_Click expands the parent of new nodes, as well as when
    ''' the user expands a node.
    ''' </summary>
    Private Sub tvwDialog_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwDialog.BeforeExpand
        Console.WriteLine("tvwDialog_BeforeExpand")
    End Sub

    Private Sub tvwDialog_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDialog.AfterExpand
        Console.WriteLine("tvwDialog_AfterExpand")
    End Sub

    ''' <summary>
    ''' Logged just before tvwDialog_AfterSelect, so each change of selection shows as a
    ''' Before/After pair. Leaving e.Cancel False lets the selection change.
    ''' </summary>
    Private Sub tvwDialog_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwDialog.BeforeSelect
        Console.WriteLine("tvwDialog_BeforeSelect")
    End Sub

    Private Sub tvwDialog_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles tvwDialog.QueryContinueDrag
        Console.WriteLine("tvwDialog_QueryContinueDrag")
    End Sub

    Private Sub tvwDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvwDialog.KeyUp
        Console.WriteLine("tvwDialog_KeyUp")
    End Sub

    Private Sub tvwDialog_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.ForeColorChanged
        Console.WriteLine("tvwDialog_ForeColorChanged")
    End Sub

    Private Sub tvwDialog_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.StyleChanged
        Console.WriteLine("tvwDialog_StyleChanged")
    End Sub

    Private Sub tvwDialog_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.TabIndexChanged
        Console.WriteLine("tvwDialog_TabIndexChanged")
    End Sub

    Private Sub tvwDialog_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Validated
        Console.WriteLine("tvwDialog_Validated")
    End Sub

    Private Sub tvwDialog_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.BindingContextChanged
        Console.WriteLine("tvwDialog_BindingContextChanged")
    End Sub

    ''' <summary>
    ''' Logs the start of a drag but does not call DoDragDrop, so no drag operation follows from
    ''' here.
    ''' </summary>
    Private Sub tvwDialog_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwDialog.ItemDrag
        Console.WriteLine("tvwDialog_ItemDrag")
    End Sub

    Private Sub tvwDialog_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.FontChanged
        Console.WriteLine("tvwDialog_FontChanged")
    End Sub

    Private Sub tvwDialog_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles tvwDialog.Layout
        Console.WriteLine("tvwDialog_Layout")
    End Sub

    Private Sub tvwDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwDialog.MouseDown
        Console.WriteLine("tvwDialog_MouseDown")
    End Sub

    ''' <summary>
    ''' BeforeCheck and AfterCheck fire only when the tree view shows check boxes. e.Cancel is left
    ''' False, so the check state changes.
    ''' </summary>
    Private Sub tvwDialog_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwDialog.BeforeCheck
        Console.WriteLine("tvwDialog_BeforeCheck")
    End Sub

    Private Sub tvwDialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.VisibleChanged
        Console.WriteLine("tvwDialog_VisibleChanged")
    End Sub

    Private Sub tvwDialog_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.DragLeave
        Console.WriteLine("tvwDialog_DragLeave")
    End Sub

    Private Sub tvwDialog_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDialog.AfterCollapse
        Console.WriteLine("tvwDialog_AfterCollapse")
    End Sub

    Private Sub tvwDialog_CausesValidationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.CausesValidationChanged
        Console.WriteLine("tvwDialog_CausesValidationChanged")
    End Sub

    ''' <summary>
    ''' DragEnter, DragOver, DragLeave and DragDrop reach the tree only when its AllowDrop is True.
    ''' e.Effect is never set, so the drop is shown as refused.
    ''' </summary>
    Private Sub tvwDialog_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwDialog.DragOver
        Console.WriteLine("tvwDialog_DragOver")
    End Sub

    Private Sub tvwDialog_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwDialog.DragDrop
        Console.WriteLine("tvwDialog_DragDrop")
    End Sub

    ''' <summary>
    ''' For a character key the console shows KeyDown, then KeyPress, then KeyUp.
    ''' </summary>
    Private Sub tvwDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tvwDialog.KeyPress
        Console.WriteLine("tvwDialog_KeyPress")
    End Sub

    Private Sub tvwDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvwDialog.KeyDown
        Console.WriteLine("tvwDialog_KeyDown")
    End Sub

    Private Sub tvwDialog_ContextMenuChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvwDialog.ContextMenuChanged
        Console.WriteLine("tvwDialog_ContextMenuChanged")
    End Sub

    Private Sub tvwDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Click
        Console.WriteLine("tvwDialog_Click")
    End Sub

    Private Sub tvwDialog_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Move
        Console.WriteLine("tvwDialog_Move")
    End Sub

    Private Sub tvwDialog_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.Enter
        Console.WriteLine("tvwDialog_Enter")
    End Sub

    Private Sub tvwDialog_TabStopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwDialog.TabStopChanged
        Console.WriteLine("tvwDialog_TabStopChanged")
    End Sub

    ''' <summary>
    ''' e.Cancel stays False, so validation always passes, focus may leave the tree, and Validated
    ''' follows.
    ''' </summary>
    Private Sub tvwDialog_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tvwDialog.Validating
        Console.WriteLine("tvwDialog_Validating")
    End Sub
End Class
