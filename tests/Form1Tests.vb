Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Drives a shown Form1 as a user would and reads what it writes to the console. Needs a display
''' (xvfb-run) and, for the mouse and keys, xdotool.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Kept so that Dispose can put the real console back after each test redirects it.
    ''' </summary>
    Private ReadOnly _stdout As IO.TextWriter = Console.Out
    Private ReadOnly _log As New IO.StringWriter
    Private ReadOnly _form As Form1
    Private ReadOnly _tree As TreeView

    Public Sub New()
        ' The console is redirected before the form is built, so lines written while it is created
        ' and shown, such as tvwDialog_HandleCreated, land in the log.
        Console.SetOut(_log)
        _form = New Form1
        _form.Show()
        ' Pumps pending messages so the shown form finishes creating its handles before a test
        ' reads the tree.
        Application.DoEvents()
        _tree = CType(_form.Controls("tvwDialog"), TreeView)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
        Console.SetOut(_stdout)
    End Sub

    Private Sub AddNodes()
        ' Clicking the button runs the same path as a user's click, and the message pump lets the
        ' selection events run before the caller asserts.
        CType(_form.Controls("btnAdd"), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The lines written to the console so far.</summary>
    Private Function Logged() As String()
        ' Splitting on the newline gives one entry per written line, so Assert.Contains matches
        ' whole lines exactly, and the trailing entry is empty.
        Return _log.ToString().Split({Environment.NewLine}, StringSplitOptions.None)
    End Function

    ''' <summary>Checks ten nodes from index first on: prefix & (index + 1) numbered from firstId.</summary>
    Private Shared Sub AssertTen(ByVal nodes As TreeNodeCollection, ByVal first As Integer, ByVal prefix As String, ByVal firstId As Integer)
        ' The collection must end right after the ten checked nodes, so first 10 needs exactly 20
        ' nodes.
        Assert.Equal(first + 10, nodes.Count)
        For i As Integer = 0 To 9
            ' With prefix "Root\1-" and first 10, the checked texts run from "Root\1-11" to
            ' "Root\1-20".
            Assert.Equal(prefix & (first + i + 1), nodes(first + i).Text)
            Assert.Equal(firstId + i, CType(nodes(first + i), TreeNodeEx).ID)
        Next
    End Sub

    ''' <summary>Checks that the two boxes and the console show this node as the selected one.</summary>
    Private Sub AssertShown(ByVal text As String, ByVal id As Integer)
        Assert.Equal(text, _form.Controls("txtName").Text)
        Assert.Equal(CStr(id), _form.Controls("txtID").Text)
        Assert.Contains(String.Format("Sel Node = {0}, ID = {1}", text, id), Logged())
    End Sub

    <Fact>
    Public Sub WindowOpensWithTreeLeftOfControlsAndThreeImages()
        Assert.True(_form.Visible)
        For Each name As String In {"btnAdd", "txtName", "txtID"}
            Assert.True(_tree.Right <= _form.Controls(name).Left, name)
        Next
        Assert.Equal(3, _tree.ImageList.Images.Count)
    End Sub

    <Fact>
    Public Sub AddNodesOnEmptyTreeAddsSelectedRootNumberedOne()
        AddNodes()
        Assert.Equal(1, _tree.GetNodeCount(True))
        Assert.Same(_tree.Nodes(0), _tree.SelectedNode)
        AssertShown("Root", 1)
    End Sub

    <Fact>
    Public Sub AddNodesNumbersTenChildrenOfSelectedNodeOnFromLastId()
        AddNodes()
        AddNodes()
        Dim root As TreeNode = _tree.Nodes(0)
        ' The second click adds ten children under the selected root, numbered on from the root's
        ' 1, so their IDs run from 2 to 11.
        AssertTen(root.Nodes, 0, "Root\1-", 2)
        _tree.SelectedNode = root.Nodes(2)
        AddNodes()
        ' The third child, "Root\1-3", gets ten children numbered from 12, after the 11 already
        ' used.
        AssertTen(root.Nodes(2).Nodes, 0, "Root\1-3\3-", 12)
        Assert.Contains("Index = 2, Parent = Root", Logged())
        _tree.SelectedNode = root
        AddNodes()
        ' Back on the root, ten more children go after the first ten at indexes 10 to 19, with IDs
        ' 22 to 31.
        AssertTen(root.Nodes, 10, "Root\1-", 22)
    End Sub

    <Fact>
    Public Sub SelectingNodeShowsItsTextAndId()
        AddNodes()
        AddNodes()
        _tree.SelectedNode = _tree.Nodes(0).Nodes(4)
        ' The fifth child has ID 6 because the root took 1 and its children start at 2.
        AssertShown("Root\1-5", 6)
    End Sub

    <Fact>
    Public Sub TreeEventsWriteTheirHandlerNames()
        AddNodes()
        AddNodes()
        Dim root As Drawing.Rectangle = _tree.Nodes(0).Bounds
        ' This is a point five pixels into the root's row, vertically centred, converted to screen
        ' coordinates for xdotool.
        Dim p As Drawing.Point = _tree.PointToScreen(New Drawing.Point(root.X + 5, root.Y + root.Height \ 2))
        ' One xdotool run clicks, scrolls the wheel down, types a, then presses Left and Right to
        ' collapse and expand the root.
        Using xdotool As Process = Process.Start("xdotool", String.Format("mousemove {0} {1} click 1 click 5 key a Left Right", p.X, p.Y))
            While Not xdotool.HasExited
                ' Messages are pumped while xdotool runs so the injected input is handled as it
                ' arrives.
                Application.DoEvents()
            End While
        End Using
        ' Half a second more of pumping lets events from the last keys reach the log before it is
        ' read.
        Dim quiet As DateTime = Now.AddMilliseconds(500)
        While Now < quiet
            Application.DoEvents()
        End While
        For Each name As String In {"HandleCreated", "MouseDown", "MouseUp", "Click", "MouseWheel", "KeyDown", "KeyPress", "KeyUp",
                                    "BeforeCollapse", "AfterCollapse", "BeforeExpand", "AfterExpand"}
            Assert.Contains("tvwDialog_" & name, Logged())
        Next
    End Sub
End Class
