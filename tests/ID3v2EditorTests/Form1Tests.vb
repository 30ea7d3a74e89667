<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window, with a tree that its own AddTreeNode builds from a tag the library reads
''' from a file.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' GetTempFileName creates an empty file here, and the constructor then overwrites it; Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly Path As String = IO.Path.GetTempFileName()
    Private ReadOnly Window As New Form1
    Private ReadOnly FileNode As TreeNode
    Private ReadOnly ID3v2 As ID3v2

    Public Sub New()
        ' Builds a version 4.0 tag holding TIT2 and TPE1 text frames and ten zero bytes, then four
        ' bytes after the tag that act as the audio. The leading 0 in each frame's data is the
        ' ID3v2 encoding byte for ISO-8859-1.
        File.WriteAllBytes(Path, Tag(4, 0, Join(
            Frame("TIT2", Join({0}, Latin1("Old title"), {0})),
            Frame("TPE1", Join({0}, Latin1("Artist"), {0})),
            New Byte(9) {}), {&HFF, &HFB, 1, 2}))
        ' The stream is closed before the window gets the tag, so the window's Save can later
        ' rewrite the same file.
        Using stream As New FileStream(Path, FileMode.Open)
            ID3v2 = New ID3v2Reader(stream).Read()
        End Using
        ' Reflection matches the overload whose parameters are exactly FileInfo and ID3v2. The
        ' version 3.0 test below picks another overload by passing the type of its own tag.
        Dim addTreeNode = GetType(Form1).GetMethod("AddTreeNode", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(FileInfo), GetType(ID3v2)}, Nothing)
        FileNode = DirectCast(addTreeNode.Invoke(Window, {New FileInfo(Path), ID3v2}), TreeNode)
        FileNode.ExpandAll()
        ' CloseMessageBoxes is hooked on Application.Idle so that a modal message box opened by
        ' the window is recorded and closed, rather than blocking the test.
        Window.Show()
        AddHandler Application.Idle, AddressOf CloseMessageBoxes
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Application.Idle is shared across the process. Without this removal, later tests would
        ' keep calling this instance's handler.
        RemoveHandler Application.Idle, AddressOf CloseMessageBoxes
        Window.Dispose()
        File.Delete(Path)
    End Sub

    Private ReadOnly Property FramesNode As TreeNode
        Get
            ' The file node's first child holds the frames node as its own first child, and the
            ' frames node's children follow the tag's frame order.
            Return FileNode.Nodes(0).Nodes(0)
        End Get
    End Property

    ''' <summary>The title of each message box shown, which is closed at once.</summary>
    Private ReadOnly MessageBoxesShown As New List(Of String)

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        ' ToList takes a copy first, because closing a box changes OpenForms while it is being
        ' enumerated. Only forms whose type is nested in MessageBox are picked.
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().DeclaringType Is GetType(MessageBox)).ToList()
            MessageBoxesShown.Add(box.Text)
            box.Close()
        Next
    End Sub

    Private Sub Selects(ByVal node As TreeNode)
        Window.TreeView1.SelectedNode = node
    End Sub

    <Fact>
    Public Sub DeleteTakesTheSelectedFrameOutOfTheTreeAndTheTag()
        Dim title = FramesNode.Nodes(0)
        Selects(title)

        Window.DeleteToolStripMenuItem.PerformClick()

        ' Only the TPE1 node is left, and the tag's frame list shrinks the same way.
        Assert.Equal({"LeadPerformersOrSoloists"}, FramesNode.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"TPE1"}, ID3v2.ID3v2Frames.Select(Function(f) f.FrameID))
    End Sub

    <Fact>
    Public Sub CloseRemovesTheFileNodesAndClearsTheGrid()
        Selects(FramesNode.Nodes(1))
        ' Selecting a frame node puts that same frame object into the property grid.
        Assert.Same(ID3v2.ID3v2Frames(1), Window.PropertyGrid1.SelectedObject)

        Window.CloseToolStripMenuItem.PerformClick()

        Assert.Equal(0, Window.TreeView1.Nodes.Count)
        Assert.Null(Window.TreeView1.SelectedNode)
        Assert.Null(Window.PropertyGrid1.SelectedObject)
    End Sub

    <Fact>
    Public Sub MenusFollowTheSelectedNode()
        ' Opens the menu and reads each item's Enabled flag in order while the drop-down is shown,
        ' then closes it again.
        Dim states = Function(menu As ToolStripMenuItem)
                         menu.ShowDropDown()
                         Dim enabled = menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(item) item.Enabled).ToArray()
                         menu.HideDropDown()
                         Return enabled
                     End Function
        Selects(Nothing)
        ' The File menu has five items. With nothing selected, only the first and last are
        ' enabled.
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

    <Fact>
    Public Sub SaveWritesTheEditedTagBackToTheSameFile()
        ' The bytes after the 10-byte header plus ID3v2Size are the audio, which is the four bytes
        ' written in the constructor.
        Dim audio = File.ReadAllBytes(Path).Skip(10 + ID3v2.ID3v2Size).ToArray()
        DirectCast(ID3v2.ID3v2Frames(0), TitleOrSongnameOrContentDescription).Information = "New title"
        ' A frame node is selected, not the file node, so Save is checked from a frame selection.
        Selects(FramesNode.Nodes(1))

        Window.SaveToolStripMenuItem.PerformClick()
        Dim saved = File.ReadAllBytes(Path)
        ' A second Save must give byte-for-byte the same file, so saving an unchanged tag does not
        ' alter it.
        Window.SaveToolStripMenuItem.PerformClick()

        Assert.Equal(saved, File.ReadAllBytes(Path))
        Dim again = Read(saved)
        Assert.Equal("New title", DirectCast(again.ID3v2Frames(0), TitleOrSongnameOrContentDescription).Information)
        Assert.Equal(audio, DirectCast(again.AudioData, MemoryStream).ToArray())
        Assert.Equal(IO.Path.GetFileName(Path), FileNode.Text)
    End Sub

    ''' <summary>Runs File > Open, answering the file dialog with the given path.</summary>
    Private Sub Open(ByVal filePath As String)
        Dim answer As EventHandler =
            Sub()
                ' For each form nested in CommonDialog, the loop walks its controls breadth first.
                ' The list grows as each control's children are appended, and the index moves
                ' through it until it reaches the end.
                For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().DeclaringType Is GetType(CommonDialog)).ToList()
                    Dim controls As New List(Of Control) From {dialog}
                    Dim index = 0
                    While index < controls.Count
                        controls.AddRange(controls(index).Controls.Cast(Of Control))
                        index += 1
                    End While
                    ' The exact ComboBox type with DropDown style is required, which excludes
                    ' subclasses and drop-down lists. Its text becomes the file name the dialog
                    ' accepts.
                    controls.OfType(Of ComboBox).First(Function(box) box.GetType() Is GetType(ComboBox) AndAlso box.DropDownStyle = ComboBoxStyle.DropDown).Text = filePath
                    DirectCast(dialog.AcceptButton, Button).PerformClick()
                Next
            End Sub
        ' The handler has to be in place before the click, because the dialog blocks inside
        ' PerformClick. It is removed once the dialog returns.
        AddHandler Application.Idle, answer
        Window.OpenToolStripMenuItem.PerformClick()
        RemoveHandler Application.Idle, answer
    End Sub

    <Fact>
    Public Sub OpenOfAFileTooShortForATagShowsWhyAndLeavesTheFileFree()
        ' This file is separate from Path, so Dispose does not delete it, and the test deletes it
        ' itself.
        Dim emptyFile = Path & ".mp3"
        File.WriteAllBytes(emptyFile, {})

        Open(emptyFile)

        Assert.Equal({ID3v2Editor.My.MyProject.Application.Info.Title}, MessageBoxesShown)
        Assert.Equal(1, Window.TreeView1.Nodes.Count)
        ' Opening with FileShare.None succeeds only if the failed Open left no handle on the file.
        File.Open(emptyFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        File.Delete(emptyFile)
    End Sub

    ''' <summary>Runs Edit > Add, answering the dialog with the node of the given text, or Cancel.</summary>
    Private Function Add(ByVal choice As String) As String()
        ' My.Forms gives a default Form2 instance that every test shares.
        Dim dialog = ID3v2Editor.My.MyProject.Forms.Form2
        Dim offered As String() = Nothing
        Dim answer As EventHandler =
            Sub()
                ' VisibleChanged also fires when the dialog hides, and the handler ignores that
                ' case.
                If Not dialog.Visible Then Return
                ' Flattens two levels, with each top node followed by its children, so the choice
                ' can be either a group or an entry.
                Dim nodes = dialog.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode))).ToList()
                offered = nodes.Select(Function(n) n.Text).ToArray()
                If choice Is Nothing Then
                    dialog.Button2.PerformClick()
                Else
                    dialog.TreeView1.SelectedNode = nodes.First(Function(n) n.Text = choice)
                    dialog.Button1.PerformClick()
                End If
            End Sub
        AddHandler dialog.VisibleChanged, answer
        Window.AddToolStripMenuItem.PerformClick()
        RemoveHandler dialog.VisibleChanged, answer
        ' Stays Nothing if the dialog never became visible.
        Return offered
    End Function

    <Fact>
    Public Sub AddOnTheFramesNodePutsTheFrameFirstInThatNodeAndTagAndItSaves()
        Selects(FramesNode)

        Add("Comments")

        ' The new frame is first in both the node list and the tag, and its node becomes the
        ' selection.
        Dim comment = Assert.IsType(Of Comments)(FramesNode.Nodes(0).Tag)
        Assert.Same(comment, ID3v2.ID3v2Frames(0))
        Assert.Same(FramesNode.Nodes(0), Window.TreeView1.SelectedNode)
        comment.Language = "eng"
        comment.TheActualText = "Added"
        Window.SaveToolStripMenuItem.PerformClick()
        Dim saved = DirectCast(Read(File.ReadAllBytes(Path)).ID3v2Frames(0), Comments)
        ' The short content description, never set here, reads back as an empty string.
        Assert.Equal({"eng", "", "Added"}, {saved.Language, saved.ShortContentDescrip_, saved.TheActualText})
    End Sub

    <Fact>
    Public Sub SaveOfAFrameTheLibraryCannotWriteShowsWhyAndLeavesTheFileAsItWas()
        Dim before = File.ReadAllBytes(Path)
        Selects(FramesNode)
        ' Unlike the previous test, the added Comments frame is left without a language before
        ' saving.
        Add("Comments")

        Window.SaveToolStripMenuItem.PerformClick()

        Assert.Equal({ID3v2Editor.My.MyProject.Application.Info.Title}, MessageBoxesShown)
        Assert.Equal(before, File.ReadAllBytes(Path))
        Assert.False(Window.IsDisposed)
    End Sub

    <Fact>
    Public Sub AddMakesTheVersion240FramesThatHoldNoTextAndTheySave()
        Selects(FramesNode)

        ' Only the first Add is made on the frames node, and it puts ETCO first. Each added node
        ' becomes the selection, so each later frame goes right after the one before. This gives
        ' ETCO, MLLT, RVA2, EQU2, POSS, ASPI, followed by TIT2 and TPE1.
        For Each label In {"Event timing codes", "MPEG location lookup table", "Relative volume adjustment (2)", "Equalisation (2)", "Position synchronisation frame", "Audio seek point index"}
            Add(label)
        Next
        Window.SaveToolStripMenuItem.PerformClick()

        Assert.Empty(MessageBoxesShown)
        Assert.Equal({"ETCO", "MLLT", "RVA2", "EQU2", "POSS", "ASPI", "TIT2", "TPE1"}, Read(File.ReadAllBytes(Path)).ID3v2Frames.Select(Function(f) f.FrameID))
    End Sub

    <Fact>
    Public Sub AddOnAFrameOffersTheNamesOfItsVersionAndPutsTheFrameAfterIt()
        Selects(FramesNode.Nodes(0))
        ' With TIT2 selected, Mood goes at index 1, right after it.
        Dim offered240 = Add("Mood")
        Assert.Contains("Mood", offered240)
        Assert.IsType(Of Mood)(FramesNode.Nodes(1).Tag)
        Assert.Same(FramesNode.Nodes(1).Tag, ID3v2.ID3v2Frames(1))

        ' A version 3.0 tag is built in memory with one TIT2 frame and no audio bytes after it.
        Dim tag230 = New ID3v2Lib.ID3v2_30.ID3v2Reader(New MemoryStream(Tag(3, 0, Frame("TIT2", Join({0}, Latin1("Title"), {0})), {}))).Read()
        Dim addTreeNode = GetType(Form1).GetMethod("AddTreeNode", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(FileInfo), tag230.GetType()}, Nothing)
        Dim fileNode230 = DirectCast(addTreeNode.Invoke(Window, {New FileInfo(Path & "3"), tag230}), TreeNode)
        ' Selects the TIT2 node under this second file node, three levels down.
        Selects(fileNode230.Nodes(0).Nodes(0).Nodes(0))
        Dim offered230 = Add("Year")
        ' Mood is not offered for a version 3.0 tag.
        Assert.DoesNotContain("Mood", offered230)
        Assert.Equal("TYER", Assert.IsType(Of ID3v2Lib.ID3v2_30.Year)(tag230.ID3v2Frames(1)).FrameID)
        ' The Year node is now selected, so POSS lands after it at index 2.
        Add("Position synchronisation frame")
        Assert.Equal("POSS", tag230.ID3v2Frames(2).FrameID)

        ' Cancel adds nothing, so the count stays at three.
        Add(Nothing)
        Assert.Equal(3, tag230.ID3v2Frames.Count)
    End Sub

End Class
