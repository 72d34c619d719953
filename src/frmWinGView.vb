' Shows a two-pane image browser: a folder tree of the logical drives, and a list of the JPEG, BMP
' and GIF images in the selected folder, with a clicked image shown in a picture box. The tree is
' built lazily: at load each drive gets only a hidden empty-text placeholder child when it has
' subfolders, and the real children replace the placeholder when the node is first expanded.
' Selecting a node rebuilds the image list from that folder, and a list click rebuilds the file
' path from the selected node's path plus the item text.
Option Strict On
Option Explicit On

Imports System.IO

Partial Public Class frmWinGView
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Entry point; the thread is marked single-threaded apartment as Windows Forms needs, and
    ''' Application.Run keeps the message loop going until this form closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmWinGView)
    End Sub

#Region " 初期処理 "

    '**********************************************************
    '
    ' 処理名        : [frmWinGView_Load]
    '
    ' 機能          : フォーム初期処理
    '
    ' パラメータ    : ↓  sender    (System.Object)
    '                 ↓  e         (System.EventArgs)
    '
    '**********************************************************
    Private Sub frmWinGView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim curNode As TreeNode
        Dim strDrivesName As String
        Dim strNodeName As String

        Try
            ' GetLogicalDrives returns roots such as "C:\"; dropping the last character leaves
            ' "C:", so node text and FullPath never end in a backslash and later code can always
            ' append one.
            For Each strDrivesName In Directory.GetLogicalDrives()
                ' ドライブ名の取得
                strNodeName = strDrivesName.Substring(0, strDrivesName.Length - 1)

                ' Nodeオブジェクトの生成
                curNode = New TreeNode

                ' Nodeオブジェクトの設定
                curNode.Text = strNodeName
                ' With False this only checks whether the drive has subfolders and adds a
                ' placeholder, and it stays silent on I/O or access errors, for example a drive
                ' that is not ready.
                subSetNewNode(strNodeName, curNode, False)

                ' Treeへの登録
                tvwFolder.Nodes.Add(curNode)

                ' Nodeオブジェクトの開放
                curNode = Nothing
            Next

        Catch objError As System.Exception
            ' The try wraps the whole loop, so an error here stops it and drives after the failing
            ' one are not added.
            MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region " Treeノード追加処理 "

    '**********************************************************
    '
    ' 処理名        : [subSetNewNode]
    '
    ' 機能          : Treeノード追加処理
    '
    ' パラメータ    : ↓  v_strPath (String)
    '                 ↓  v_curNode (TreeNode)
    '                 ↓  v_blnFolder (Boolean)
    '
    '**********************************************************
    Private Sub subSetNewNode(ByVal v_strPath As String, _
                    ByVal v_curNode As TreeNode, _
                    ByVal v_blnFolder As Boolean)
        'Folderオブジェクト
        Dim curChildFolder As DirectoryInfo
        'Folderオブジェクト
        Dim curFolder As New DirectoryInfo(v_strPath & "\")

        Try
            'Nodeオブジェクト
            Dim curNode As TreeNode

            Try
                ' True comes from expanding a node and fills in its children; False comes from
                ' form load and only adds a placeholder. Children are rebuilt only when the node
                ' has none or holds just the placeholder, so a node that is already filled is not
                ' rescanned on later expands.
                If v_blnFolder = True Then
                    ' Nodeに子Nodeがひとつも存在ない場合か
                    ' 子Nodeがダミーの場合に子Nodeを生成する
                    If v_curNode.GetNodeCount(False) = 0 _
                        OrElse (v_curNode.GetNodeCount(False) = 1 _
                        And v_curNode.Nodes(0).Text = "") Then

                        ' 子Nodeの再作成
                        v_curNode.Nodes.Clear()
                        ' Example: expanding "C:" passes FullPath "C:", which becomes "C:\", and
                        ' one node is added per subfolder, named by its last path segment only.
                        For Each curChildFolder In curFolder.GetDirectories()
                            curNode = New TreeNode

                            curNode.Text = curChildFolder.Name

                            ' A subfolder that cannot be read gets a message but still gets its
                            ' node, without a placeholder, and the loop goes on to the next
                            ' subfolder.
                            Try
                                ' 子Folderが存在するか
                                If Directory.GetDirectories(curChildFolder.FullName).Length > 0 Then
                                    ' ダミーNodeを追加(隠し)
                                    curNode.Nodes.Add("")
                                End If
                            Catch objError As System.Exception
                                'エラー時にはメッセージを出力
                                MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' 処理を続行する
                            End Try

                            ' Treeへの登録
                            v_curNode.Nodes.Add(curNode)

                            ' Nodeオブジェクトの開放
                            curNode = Nothing
                        Next
                    End If
                Else
                    ' 子Folderが存在するか
                    If curFolder.GetDirectories().Length > 0 Then
                        ' ダミーNodeを追加(隠し)
                        v_curNode.Nodes.Add("")
                    End If
                End If
            Catch objError As System.IO.IOException
                ' I/O and access errors are reported only when expanding; the placeholder check at
                ' load swallows them.
                If v_blnFolder = True Then
                    '  IOエラー時はメッセージを出力
                    MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' so, do nothing
            Catch objError As UnauthorizedAccessException
                If v_blnFolder = True Then
                    '  ドライブやファイルIOアクセスエラー時はメッセージを出力
                    MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' so, do nothing
            Catch objError As System.Exception
                '  その他のエラー時によるメッセージを出力
                MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' so, do nothing
            End Try

        Finally
            ' リソース開放
            curFolder = Nothing
        End Try
    End Sub

#End Region

#Region " イメージリスト登録処理 "

    '**********************************************************
    '
    ' 処理名        : [subSetImageList]
    '
    ' 機能          : イメージリスト登録処理
    '
    ' パラメータ    : ↓  v_strFolder (String)
    '
    '**********************************************************
    Private Sub subSetImageList(ByVal v_strFolder As String)
        Dim curFiles() As String
        Dim strPattern As String
        Dim strFullPath As String
        Dim strFileName As String

        Try
            ' Files are added pattern by pattern, so all JPEG files come before BMP files, which
            ' come before GIF files.
            Dim FILE_EXTENSION() As String = {"*.jpg", "*.bmp", "*.gif"}

            ' イメージリストクリア
            ilstGView.Images.Clear()
            ' The image list and list view are emptied together so that both start again at index
            ' zero, which the index pairing below depends on.
            lvwGView.Items.Clear()
            picGView.Image = Nothing

            ' 指定拡張子を読み込んで、リストを構成する
            For Each strPattern In FILE_EXTENSION
                ' Folder内のFileを取得する
                curFiles = Directory.GetFiles(v_strFolder & "\", strPattern)

                ' Each item takes Count - 1 as its image index, the position of the image just
                ' added; for example, the third file loaded uses index 2.
                For Each strFullPath In curFiles
                    ' イメージリストにファイルパスを指定する
                    ilstGView.Images.Add(Image.FromFile(Path.GetFullPath(strFullPath)))

                    ' ファイル名をセット
                    strFileName = Path.GetFileName(strFullPath)

                    ' Itemの追加、キーにファイル名を、インデックスにファイルパスを指定する
                    lvwGView.Items.Add(strFileName, ilstGView.Images.Count - 1)
                Next
            Next

        Catch objError As System.IO.IOException
            ' do nothing
        Catch objError As System.Exception
            ' Any other error, such as a file Image.FromFile cannot read as an image, shows a
            ' message. Like an IOException, it ends the whole scan and leaves the items already
            ' added in the list.
            MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region " Folder Tree 表示 "

    '**********************************************************
    '
    ' 処理名        : [tvwFolder_BeforeExpand]
    '
    ' 機能          : TreeView ノードを展開
    '
    ' パラメータ    : ↓  sender  (System.Object)
    '                 ↓  e       (System.Windows.Forms.TreeViewCancelEventArgs)
    '
    '**********************************************************
    Private Sub tvwFolder_BeforeExpand(ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) _
                        Handles tvwFolder.BeforeExpand

        ' 指定ノードFolderの最初のレベルのFolderをTreeに追加
        subSetNewNode(e.Node.FullPath, e.Node, True)
    End Sub

#End Region

#Region " パス名の表示 "

    '**********************************************************
    '
    ' 処理名        : [tvwFolder_AfterSelect]
    '
    ' 機能          : TreeView選択ノード後イベント
    '
    ' パラメータ    : ↓  sender  (System.Object)
    '                 ↓  e       (System.Windows.Forms.TreeViewEventArgs)
    '
    '**********************************************************
    Private Sub tvwFolder_AfterSelect(ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                        Handles tvwFolder.AfterSelect

        ' ステータスバーに選択パス名を表示
        sbrMessage.Text = e.Node.FullPath

        ' イメージリスト登録処理呼び出し
        subSetImageList(tvwFolder.SelectedNode.FullPath)
    End Sub

#End Region

#Region " イメージの表示 "

    '**********************************************************
    '
    ' 処理名        : [lvwGView_Click]
    '
    ' 機能          : ListView ノードクリック
    '
    ' パラメータ    : ↓  sender  (System.Object)
    '                 ↓  e       (System.EventArgs)
    '
    '**********************************************************
    Private Sub lvwGView_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles lvwGView.Click

        ' The item text is the bare file name, so the path is the selected folder plus a backslash
        ' plus that name; for drive node "C:" and item "a.jpg" this gives "C:\a.jpg".
        Dim strFilePath As String

        ' 表示するファイルのフルパスを設定
        strFilePath = tvwFolder.SelectedNode.FullPath & "\" & lvwGView.FocusedItem.Text
        Try
            ' イメージを表示
            picGView.Image = Image.FromFile(Path.GetFullPath(strFilePath))
        Catch objError As System.Exception
            MessageBox.Show(objError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region " ファイル終了 "

    '**********************************************************
    '
    ' 処理名        : [mnuFlClose_Click]
    '
    ' 機能          : 終了をクリック
    '
    ' パラメータ    : ↓  sender  (System.Object)
    '                 ↓  e       (System.EventArgs)
    '
    '**********************************************************
    Private Sub mnuFlClose_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles mnuFlClose.Click
        ' Closing the form passed to Application.Run ends the message loop and so the program.
        Me.Close()
    End Sub

#End Region

End Class
