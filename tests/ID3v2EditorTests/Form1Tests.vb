Imports System.Reflection
Imports ID3v2Editor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window, with a tree that its own AddTreeNode builds from a tag the library reads
''' from a file.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly Path As String = IO.Path.GetTempFileName()
    Private ReadOnly Window As New Form1
    Private ReadOnly FileNode As TreeNode
    Private ReadOnly ID3v2 As ID3v2

    Public Sub New()
        File.WriteAllBytes(Path, Tag(4, 0, Join(
            Frame("TIT2", Join({0}, Latin1("Old title"), {0})),
            Frame("TPE1", Join({0}, Latin1("Artist"), {0})),
            New Byte(9) {}), {&HFF, &HFB, 1, 2}))
        Using stream As New FileStream(Path, FileMode.Open)
            ID3v2 = New ID3v2Reader(stream).Read()
        End Using
        Dim addTreeNode = GetType(Form1).GetMethod("AddTreeNode", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(FileInfo), GetType(ID3v2)}, Nothing)
        FileNode = DirectCast(addTreeNode.Invoke(Window, {New FileInfo(Path), ID3v2}), TreeNode)
        FileNode.ExpandAll()
        Window.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Dispose()
        File.Delete(Path)
    End Sub

    Private ReadOnly Property FramesNode As TreeNode
        Get
            Return FileNode.Nodes(0).Nodes(0)
        End Get
    End Property

    Private Sub Selects(ByVal node As TreeNode)
        Window.TreeView1.SelectedNode = node
    End Sub

    <Fact>
    Public Sub DeleteTakesTheSelectedFrameOutOfTheTreeAndTheTag()
        Dim title = FramesNode.Nodes(0)
        Selects(title)

        Window.DeleteToolStripMenuItem.PerformClick()

        Assert.Equal({"LeadPerformersOrSoloists"}, FramesNode.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"TPE1"}, ID3v2.ID3v2Frames.Select(Function(f) f.FrameID))
    End Sub

    <Fact>
    Public Sub CloseRemovesTheFileNodesAndClearsTheGrid()
        Selects(FramesNode.Nodes(1))
        Assert.Same(ID3v2.ID3v2Frames(1), Window.PropertyGrid1.SelectedObject)

        Window.CloseToolStripMenuItem.PerformClick()

        Assert.Equal(0, Window.TreeView1.Nodes.Count)
        Assert.Null(Window.TreeView1.SelectedNode)
        Assert.Null(Window.PropertyGrid1.SelectedObject)
    End Sub

    <Fact>
    Public Sub MenusFollowTheSelectedNode()
        Dim states = Function(menu As ToolStripMenuItem)
                         menu.ShowDropDown()
                         Dim enabled = menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(item) item.Enabled).ToArray()
                         menu.HideDropDown()
                         Return enabled
                     End Function
        Selects(Nothing)
        Assert.Equal({True, False, False, False, True}, states(Window.FileToolStripMenuItem))
        Assert.Equal({False, False}, states(Window.EditToolStripMenuItem))
        Selects(FileNode)
        Assert.Equal({True, True, True, True, True}, states(Window.FileToolStripMenuItem))
        Assert.Equal({False, False}, states(Window.EditToolStripMenuItem))
        Selects(FramesNode)
        Assert.Equal({True, False}, states(Window.EditToolStripMenuItem))
        Selects(FramesNode.Nodes(0))
        Assert.Equal({True, True}, states(Window.EditToolStripMenuItem))
    End Sub

End Class
