Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Save, Save As and Close all find the file through the selected node's root, so they are
    ''' enabled only while a node is selected.
    ''' </summary>
    Private Sub FileToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        If TreeView1.SelectedNode Is Nothing Then
            SaveToolStripMenuItem.Enabled = False
            SaveAsToolStripMenuItem.Enabled = False
            CloseToolStripMenuItem.Enabled = False
        Else
            SaveToolStripMenuItem.Enabled = True
            SaveAsToolStripMenuItem.Enabled = True
            CloseToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the tree for one file: a root keyed by the full path with the FileInfo as Tag, then
    ''' the tag node, the extended header if present, the frames with one node per frame, and the
    ''' audio data. Save As reads the tag from the root's first child, so the tag node must stay the
    ''' first node added under the root.
    ''' </summary>
    Private Function AddTreeNode(ByVal _FileInfo As FileInfo, ByVal _ID3v2 As ID3v2Lib.ID3v2_30.ID3v2) As TreeNode
        'ノードの追加(ファイル情報)
        Dim _FileNode As TreeNode = TreeView1.Nodes.Add(_FileInfo.FullName, _FileInfo.Name)
        _FileNode.Tag = _FileInfo
        'ノードの追加(ID3v2.3.0 tag)
        Dim _ID3v2Node As TreeNode = _FileNode.Nodes.Add(_ID3v2.GetType.Name)
        _ID3v2Node.Tag = _ID3v2
        'ノードの追加(ID3v2.3.0 extended header)
        If _ID3v2.IsExtendedHeader Then
            Dim _ExHeaderNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.ID3v2ExtendedHeader.GetType.Name)
            _ExHeaderNode.Tag = _ID3v2.ID3v2ExtendedHeader
        End If
        'ノードの追加(ID3v2.3.0 frames header)
        Dim _FramesNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.ID3v2Frames.GetType.Name)
        _FramesNode.Tag = _ID3v2.ID3v2Frames
        'ノードの追加(ID3v2.3.0 frame)
        For Each _ID3v2Frame As ID3v2Lib.ID3v2_30.ID3v2Frame In _ID3v2.ID3v2Frames
            Dim _FrameNode As TreeNode = _FramesNode.Nodes.Add(_ID3v2Frame.GetType.Name)
            _FrameNode.Tag = _ID3v2Frame
        Next
        'ノードの追加(ID3v2.3.0 audiodata)
        Dim _AudioNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.AudioData.GetType.Name)
        _AudioNode.Tag = _ID3v2.AudioData
        '戻り値
        Return _FileNode
    End Function

    ''' <summary>
    ''' Same layout as the ID3v2.3.0 overload, including the tag node as the root's first child, so
    ''' both versions share the same Save As, Add and Delete code.
    ''' </summary>
    Private Function AddTreeNode(ByVal _FileInfo As FileInfo, ByVal _ID3v2 As ID3v240Lib.ID3v240.ID3v2) As TreeNode
        'ノードの追加(ファイル情報)
        Dim _FileNode As TreeNode = TreeView1.Nodes.Add(_FileInfo.FullName, _FileInfo.Name)
        _FileNode.Tag = _FileInfo
        'ノードの追加(ID3v2.4.0 tag)
        Dim _ID3v2Node As TreeNode = _FileNode.Nodes.Add(_ID3v2.GetType.Name)
        _ID3v2Node.Tag = _ID3v2
        'ノードの追加(ID3v2.4.0 extended header)
        If _ID3v2.IsExtendedHeader Then
            Dim _ExHeaderNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.ExtendedHeader.GetType.Name)
            _ExHeaderNode.Tag = _ID3v2.ExtendedHeader
        End If
        'ノードの追加(ID3v2.4.0 frames header)
        Dim _FramesNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.ID3v2Frames.GetType.Name)
        _FramesNode.Tag = _ID3v2.ID3v2Frames
        'ノードの追加(ID3v2.4.0 frame)
        For Each _ID3v2Frame As ID3v240Lib.ID3v240.ID3v2Frame In _ID3v2.ID3v2Frames
            Dim _FrameNode As TreeNode = _FramesNode.Nodes.Add(_ID3v2Frame.GetType.Name)
            _FrameNode.Tag = _ID3v2Frame
        Next
        'ノードの追加(ID3v2.4.0 audiodata)
        Dim _AudioNode As TreeNode = _ID3v2Node.Nodes.Add(_ID3v2.AudioData.GetType.Name)
        _AudioNode.Tag = _ID3v2.AudioData
        '戻り値
        Return _FileNode
    End Function

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        'ファイル選択ダイアログ
        Dim _OpenFileDialog As OpenFileDialog = New OpenFileDialog
        _OpenFileDialog.Filter = " (*.mp3)|*.mp3|All Files (*.*)|*.*"
        If _OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            'ファイル情報
            Dim _FilePath As String = _OpenFileDialog.FileName
            ' Root nodes are keyed by full path, so opening a file that is already in the tree
            ' does nothing.
            If TreeView1.Nodes.ContainsKey(_FilePath) Then Exit Sub
            Dim _FileInfo As FileInfo = New FileInfo(_FilePath)
            'ファイルストリームの作成
            Dim _FileStream As FileStream = New FileStream(_FileInfo.FullName, FileMode.Open)
            'ID3v2ライブラリの作成
            Dim _ID3v230Reader As ID3v2Lib.ID3v2_30.ID3v2Reader = New ID3v2Lib.ID3v2_30.ID3v2Reader(_FileStream)
            ' The file is read as ID3v2.3.0 first. On ID3v2Exception the stream is rewound to the
            ' start, because the first reader has moved the position, and read again as ID3v2.4.0.
            ' ID3v2NotSupportedException and EndOfStreamException, a file too short for its tag, from
            ' the second read are shown to the user; any other exception is not caught here. The
            ' stream is closed however the reads end.
            Try
                'ID3v2ライブラリの読み込み
                Dim _ID3v230 As ID3v2Lib.ID3v2_30.ID3v2 = _ID3v230Reader.Read
                '追加
                Dim _ID3v230Node As TreeNode = AddTreeNode(_FileInfo, _ID3v230)
                'ノードの選択
                TreeView1.SelectedNode = _ID3v230Node
                '拡張表示
                _ID3v230Node.ExpandAll()
            Catch ex As ID3v2Lib.ID3v2_30.ID3v2Exception
                'ID3v2ライブラリの読み取り失敗
                'ファイルシークの移動
                _FileStream.Seek(0, SeekOrigin.Begin)
                'ID3v2ライブラリの作成
                Dim _ID3v240Reader As ID3v240Lib.ID3v240.ID3v2Reader = New ID3v240Lib.ID3v240.ID3v2Reader(_FileStream)
                Try
                    'ID3v2ライブラリの読み込み
                    Dim _ID3v240 As ID3v240Lib.ID3v240.ID3v2 = _ID3v240Reader.Read
                    '追加
                    Dim _ID3v240Node As TreeNode = AddTreeNode(_FileInfo, _ID3v240)
                    'ノードの選択
                    TreeView1.SelectedNode = _ID3v240Node
                    '拡張表示
                    _ID3v240Node.ExpandAll()
                Catch ex2 As ID3v240Lib.ID3v240.ID3v2NotSupportedException
                    'ID3v2ライブラリの読み取り失敗
                    MessageBox.Show(ex2.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Catch ex3 As EndOfStreamException
                    'ID3v2ライブラリの読み取り失敗
                    MessageBox.Show(ex3.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Finally
                'ファイルストリームを閉じる(タグと音声はメモリに読み込み済み)
                _FileStream.Close()
            End Try
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        'ルートノードの取得
        Dim _RootNode As TreeNode = TreeNodeExtensions.RootNode(TreeView1.SelectedNode)
        'ファイル情報の取得
        Dim _FileInfo As FileInfo = _RootNode.Tag
        '上書き保存(名前はそのまま)
        WriteID3v2(_RootNode.Nodes(0), _FileInfo)
    End Sub

    ''' <summary>
    ''' Writes the tag of the ID3v2 node to the file, with the writer of the tag's library. Save and
    ''' Save As both write through here. The tag is written into memory first, so the file is
    ''' replaced only by a whole tag; when the library throws, its message is shown, the file is
    ''' left as it was and False is returned.
    ''' </summary>
    Private Function WriteID3v2(ByVal _ID3v2Node As TreeNode, ByVal _FileInfo As FileInfo) As Boolean
        Dim _MemoryStream As MemoryStream = New MemoryStream
        ' The writer is chosen by the full type name of the tag node's Tag, so renaming either
        ' library's namespace or class stops that version from matching.
        Try
            Select Case _ID3v2Node.Tag.GetType.ToString
                Case "ID3v2Lib.ID3v2_30.ID3v2"
                    'ID3v2ライブラリの作成
                    Dim _ID3v230Writer As ID3v2Lib.ID3v2_30.ID3v2Writer = New ID3v2Lib.ID3v2_30.ID3v2Writer(_MemoryStream)
                    Dim _ID3v230 As ID3v2Lib.ID3v2_30.ID3v2 = _ID3v2Node.Tag
                    'ID3v2ライブラリの書き込み
                    _ID3v230Writer.Write(_ID3v230)
                Case "ID3v240Lib.ID3v240.ID3v2"
                    'ID3v2ライブラリの作成
                    Dim _ID3v240Writer As ID3v240Lib.ID3v240.ID3v2Writer = New ID3v240Lib.ID3v240.ID3v2Writer(_MemoryStream)
                    Dim _ID3v240 As ID3v240Lib.ID3v240.ID3v2 = _ID3v2Node.Tag
                    'ID3v2ライブラリの書き込み
                    _ID3v240Writer.Write(_ID3v240)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
        File.WriteAllBytes(_FileInfo.FullName, _MemoryStream.ToArray)
        Return True
    End Function

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        'ルートノードの取得
        Dim _RootNode As TreeNode = TreeNodeExtensions.RootNode(TreeView1.SelectedNode)
        'ファイル情報の取得
        Dim _FileInfo As FileInfo = _RootNode.Tag
        'ID3v2ノードの取得
        Dim _ID3v2Node As TreeNode = _RootNode.Nodes(0)
        '保存ダイアログ
        Dim _SaveDialog As SaveFileDialog = New SaveFileDialog
        _SaveDialog.Filter = " (*.mp3)|*.mp3|All Files (*.*)|*.*"
        _SaveDialog.InitialDirectory = _FileInfo.DirectoryName
        _SaveDialog.FileName = _FileInfo.Name
        If _SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            'ファイル情報の作成
            _FileInfo = New FileInfo(_SaveDialog.FileName)
            '書き込み
            If Not WriteID3v2(_ID3v2Node, _FileInfo) Then Exit Sub
            'ノードの表示名を変更
            _RootNode.Name = _FileInfo.FullName
            _RootNode.Text = _FileInfo.Name
            _RootNode.Tag = _FileInfo
        End If
    End Sub

    ''' <summary>
    ''' Removing the root takes the whole file with it. The tree may then select another node, and
    ''' its AfterSelect refreshes the grid, so the grid is cleared only when nothing is left
    ''' selected.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        'ルートノードの取得
        Dim _RootNode As TreeNode = TreeNodeExtensions.RootNode(TreeView1.SelectedNode)
        'ノードの削除
        _RootNode.Remove()
        ' Mono keeps a removed node as SelectedNode, so one that is no longer in the tree is
        ' unselected here.
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.TreeView Is Nothing Then TreeView1.SelectedNode = Nothing
        'データのクリア
        If TreeView1.SelectedNode Is Nothing Then PropertyGrid1.SelectedObject = Nothing
    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show( _
            String.Concat _
            ( _
                My.Application.Info.CompanyName, _
                " ", _
                My.Application.Info.ProductName, _
                Environment.NewLine, _
                "Ver. ", CStr(My.Application.Info.Version.Major), ".", CStr(My.Application.Info.Version.Minor), _
                " Build ", CStr(My.Application.Info.Version.Build), _
                " Rev. ", CStr(My.Application.Info.Version.Revision), _
                Environment.NewLine, _
                My.Application.Info.Copyright, _
                Environment.NewLine, _
                Environment.NewLine, _
                My.Application.Info.Description _
            ), _
            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information _
        )
    End Sub

    Private Sub EditToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.DropDownOpening
        '型の取得(ID3v2.3.0)
        Dim _ID3v230FrameType As Type = GetType(ID3v2Lib.ID3v2_30.ID3v2Frame)
        '型の取得(ID3v2.4.0)
        Dim _ID3v240FrameType As Type = GetType(ID3v240Lib.ID3v240.ID3v2Frame)
        '型の取得(ID3v2.3.0)
        Dim _ID3v230FramesType As Type = GetType(ID3v2Lib.ID3v2_30.ID3v2Frames)
        '型の取得(ID3v2.4.0)
        Dim _ID3v240FramesType As Type = GetType(ID3v240Lib.ID3v240.ID3v2Frames)
        '選択ノード
        If TreeView1.SelectedNode Is Nothing Then
            AddToolStripMenuItem.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
        Else
            '型の取得
            Dim _TagType As Type = TreeView1.SelectedNode.Tag.GetType
            ' The type checks use IsSubclassOf, so only concrete frame types derived from
            ' ID3v2Frame enable Delete. The frames collection node allows Add only, and any other
            ' node allows neither.
            Select Case True
                Case True = _TagType.IsSubclassOf(_ID3v230FrameType), True = _TagType.IsSubclassOf(_ID3v240FrameType)
                    AddToolStripMenuItem.Enabled = True
                    DeleteToolStripMenuItem.Enabled = True
                Case True = (_TagType Is _ID3v230FramesType), True = (_TagType Is _ID3v240FramesType)
                    AddToolStripMenuItem.Enabled = True
                    DeleteToolStripMenuItem.Enabled = False
                Case Else
                    AddToolStripMenuItem.Enabled = False
                    DeleteToolStripMenuItem.Enabled = False
            End Select
        End If
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        ' The dialog mode follows the library of the selected frame or frames collection. If
        ' neither check matches, Form2.Mode keeps whatever value it already had.
        Dim _IsFramesNode As Boolean = TypeOf TreeView1.SelectedNode.Tag Is ID3v2Lib.ID3v2_30.ID3v2Frames OrElse TypeOf TreeView1.SelectedNode.Tag Is ID3v240Lib.ID3v240.ID3v2Frames
        If True = TreeView1.SelectedNode.Tag.GetType.IsSubclassOf(GetType(ID3v2Lib.ID3v2_30.ID3v2Frame)) OrElse TypeOf TreeView1.SelectedNode.Tag Is ID3v2Lib.ID3v2_30.ID3v2Frames Then
            Form2.Mode = Form2.DialogMode.ID3v230
        ElseIf True = TreeView1.SelectedNode.Tag.GetType.IsSubclassOf(GetType(ID3v240Lib.ID3v240.ID3v2Frame)) OrElse TypeOf TreeView1.SelectedNode.Tag Is ID3v240Lib.ID3v240.ID3v2Frames Then
            Form2.Mode = Form2.DialogMode.ID3v240
        End If
        ' The new frame goes directly after the selected one in both the tree and the frames
        ' collection, so node order and collection order stay aligned. For example, if the
        ' selected frame is at index 2 in each, the new one goes to index 3 in each. With the
        ' frames node selected, it goes first into that node and its collection.
        If Form2.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not Form2.TreeNode Is Nothing Then
                'Index
                Dim _Index As Integer = If(_IsFramesNode, 0, TreeView1.SelectedNode.Index + 1)
                'New node
                Dim _NewNode As TreeNode = Form2.TreeNode
                'Parent nodes
                Dim _ParentNode As TreeNode = If(_IsFramesNode, TreeView1.SelectedNode, TreeView1.SelectedNode.Parent)
                '追加
                _ParentNode.Nodes.Insert(_Index, _NewNode)
                Select Case Form2.Mode
                    Case Form2.DialogMode.ID3v230
                        'ID3v2.3.0
                        'Index
                        Dim _ID3v230FramesIndex As Integer
                        'Frames collection
                        Dim _ID3v230FramesCollection As ID3v2Lib.ID3v2_30.ID3v2Frames = _ParentNode.Tag
                        'Frames collection index
                        _ID3v230FramesIndex = If(_IsFramesNode, 0, _ID3v230FramesCollection.IndexOf(TreeView1.SelectedNode.Tag) + 1)
                        'New node's frame
                        Dim _ID3v230Frame As ID3v2Lib.ID3v2_30.ID3v2Frame = _NewNode.Tag
                        'Framesに新しいノードを挿入
                        _ID3v230FramesCollection.Insert(_ID3v230FramesIndex, _ID3v230Frame)
                    Case Form2.DialogMode.ID3v240
                        'ID3v2.4.0
                        'Index
                        Dim _ID3v240FramesIndex As Integer
                        'Frames collection
                        Dim _ID3v240FramesCollection As ID3v240Lib.ID3v240.ID3v2Frames = _ParentNode.Tag
                        'Frames collection index
                        _ID3v240FramesIndex = If(_IsFramesNode, 0, _ID3v240FramesCollection.IndexOf(TreeView1.SelectedNode.Tag) + 1)
                        'New node's frame
                        Dim _ID3v240Frame As ID3v240Lib.ID3v240.ID3v2Frame = _NewNode.Tag
                        'Framesに新しいノードを挿入
                        _ID3v240FramesCollection.Insert(_ID3v240FramesIndex, _ID3v240Frame)
                End Select
                '選択
                TreeView1.SelectedNode = _NewNode
            End If
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        'ノード情報の取得
        Dim _SelectedNode As TreeNode = TreeView1.SelectedNode
        Dim _TagType As Type = TreeView1.SelectedNode.Tag.GetType
        'タイプの取得
        Dim _ID3v2Frame_Type_v230 As Type = GetType(ID3v2Lib.ID3v2_30.ID3v2Frame)
        Dim _ID3v2Frame_Type_v240 As Type = GetType(ID3v240Lib.ID3v240.ID3v2Frame)
        'サブクラスならとることにする
        Select Case True
            ' The frame is removed through its own Remove before its node is removed, so the saved
            ' tag matches the tree. A node whose Tag is not a frame subclass only loses its tree
            ' node.
            Case True = _TagType.IsSubclassOf(_ID3v2Frame_Type_v230)
                'ID3v2.3.0
                'フレーム情報の取得
                Dim _ID3v2Frame As ID3v2Lib.ID3v2_30.ID3v2Frame = _SelectedNode.Tag
                'フレームを削除
                _ID3v2Frame.Remove()
            Case True = _TagType.IsSubclassOf(_ID3v2Frame_Type_v240)
                'ID3v2.4.0
                'フレーム情報の取得
                Dim _ID3v2Frame As ID3v240Lib.ID3v240.ID3v2Frame = _SelectedNode.Tag
                'フレームを削除
                _ID3v2Frame.Remove()
        End Select
        '削除
        _SelectedNode.Remove()
    End Sub

    'Tree view
    Private Sub TreeView1_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The property grid edits the Tag object itself, so changes made there are part of the tag
        ' that Save As writes.
        PropertyGrid1.SelectedObject = e.Node.Tag
    End Sub

End Class
