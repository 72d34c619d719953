Option Strict On
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' フォームはMainと同じく New frmWinGView で生成して表示し、一時Folderの上で操作する
Public Class frmWinGViewTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh class instance, because xUnit creates one per test, so each test also
    ''' gets its own randomly named temporary folder and its own form.
    ''' </summary>
    Private ReadOnly strTemp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly frmView As New frmWinGView

    ''' <summary>
    ''' The folder must exist before any test writes into it. Show runs the form's load handling,
    ''' and the drive test depends on that having filled the tree.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strTemp)
        frmView.Show()
    End Sub

    ''' <summary>
    ''' The form is disposed before the folder is deleted recursively, which also removes any
    ''' pictures and subfolders a test created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frmView.Dispose()
        Directory.Delete(strTemp, True)
    End Sub

    ' 指定パスのノードを(ドライブと同じくダミー子Node付きで)Treeに追加する
    Private Function funAddNode(ByVal v_strPath As String) As TreeNode
        Dim curNode As New TreeNode(v_strPath)
        ' The empty-text dummy child makes the node expandable in the same way as a drive node, so
        ' expanding it exercises the form's folder listing.
        curNode.Nodes.Add("")
        frmView.tvwFolder.Nodes.Add(curNode)
        Return curNode
    End Function

    ''' <summary>
    ''' Only the width varies, with the height fixed at 10, so a test can tell which file is
    ''' displayed from the picture's size.
    ''' </summary>
    Private Shared Sub subSavePicture(ByVal v_strPath As String, ByVal v_intWidth As Integer, ByVal v_fmtImage As ImageFormat)
        Using curBitmap As New Bitmap(v_intWidth, 10)
            curBitmap.Save(v_strPath, v_fmtImage)
        End Using
    End Sub

    Private Function funItemNames() As String()
        Return frmView.lvwGView.Items.Cast(Of ListViewItem)().Select(Function(curItem) curItem.Text).ToArray()
    End Function

    Private Shared Function funChildNames(ByVal v_curNode As TreeNode) As String()
        ' Each child is rendered as "text:childCount" and the results are sorted, so directory
        ' enumeration order does not matter. For example, a dummy child gives ":0" and a subfolder
        ' holding its own dummy gives "a:1".
        Return v_curNode.Nodes.Cast(Of TreeNode)().Select(Function(curNode) curNode.Text & ":" & curNode.Nodes.Count).OrderBy(Function(strName) strName).ToArray()
    End Function

    <Fact>
    Public Sub Start_AddsEachDriveWithHiddenDummy()
        Dim strDrives() As String = Directory.GetLogicalDrives()

        ' A drive such as "C:\" is expected to appear as "C:", with its last character removed.
        Assert.Equal(strDrives.Length, frmView.tvwFolder.Nodes.Count)
        ' Monoでは"/"だけで、その名前は空になる
        Assert.Equal(strDrives(0).Substring(0, strDrives(0).Length - 1), frmView.tvwFolder.Nodes(0).Text)
        Assert.Equal({":0"}, funChildNames(frmView.tvwFolder.Nodes(0)))
    End Sub

    <Fact>
    Public Sub Expand_ListsSubfoldersOnce()
        ' "a" contains "x", so its node should receive a dummy child ("a:1"), while "b" is empty
        ' ("b:0").
        Directory.CreateDirectory(Path.Combine(strTemp, "a", "x"))
        Directory.CreateDirectory(Path.Combine(strTemp, "b"))
        Dim curNode As TreeNode = funAddNode(strTemp)

        curNode.Expand()
        Assert.Equal({"a:1", "b:0"}, funChildNames(curNode))
        Assert.Equal({":0"}, funChildNames(curNode.Nodes.Cast(Of TreeNode)().First(Function(curChild) curChild.Text = "a")))

        ' 2回目の展開は最初の一覧のまま
        Directory.CreateDirectory(Path.Combine(strTemp, "c"))
        ' "c" was created after the first expand, so the unchanged list shows the folder is not
        ' read again.
        curNode.Collapse()
        curNode.Expand()
        Assert.Equal({"a:1", "b:0"}, funChildNames(curNode))
    End Sub

    <Fact>
    Public Sub Select_ShowsFullPathAndMissingFolderEmptiesList()
        subSavePicture(Path.Combine(strTemp, "a.jpg"), 10, ImageFormat.Jpeg)
        frmView.tvwFolder.SelectedNode = funAddNode(strTemp)
        Assert.Equal(strTemp, frmView.sbrMessage.Text)
        Assert.Equal({"a.jpg"}, funItemNames())

        Dim curMissing As TreeNode = funAddNode(Path.Combine(strTemp, "gone"))
        ' A node whose folder does not exist should still put its FullPath in the status bar and
        ' leave the list empty.
        frmView.tvwFolder.SelectedNode = curMissing
        Assert.Equal(curMissing.FullPath, frmView.sbrMessage.Text)
        Assert.Empty(funItemNames())
    End Sub

    <Fact>
    Public Sub Select_ListsPicturesByPattern()
        subSavePicture(Path.Combine(strTemp, "a.jpg"), 10, ImageFormat.Jpeg)
        subSavePicture(Path.Combine(strTemp, "b.bmp"), 20, ImageFormat.Bmp)
        subSavePicture(Path.Combine(strTemp, "c.gif"), 30, ImageFormat.Gif)
        File.WriteAllText(Path.Combine(strTemp, "d.txt"), "text")

        frmView.tvwFolder.SelectedNode = funAddNode(strTemp)

        ' d.txt is excluded, and each image index follows file order, one image per picture.
        Assert.Equal({"a.jpg", "b.bmp", "c.gif"}, funItemNames())
        Assert.Equal({0, 1, 2}, frmView.lvwGView.Items.Cast(Of ListViewItem)().Select(Function(curItem) curItem.ImageIndex))
        Assert.Equal(3, frmView.ilstGView.Images.Count)
    End Sub

    <Fact>
    Public Sub Click_ShowsPictureUntilAnotherFolderIsSelected()
        subSavePicture(Path.Combine(strTemp, "a.jpg"), 10, ImageFormat.Jpeg)
        subSavePicture(Path.Combine(strTemp, "b.bmp"), 20, ImageFormat.Bmp)
        Dim strOther As String = Directory.CreateDirectory(Path.Combine(strTemp, "other")).FullName
        subSavePicture(Path.Combine(strOther, "c.gif"), 30, ImageFormat.Gif)
        frmView.tvwFolder.SelectedNode = funAddNode(strTemp)

        frmView.lvwGView.Items(1).Focused = True
        ' OnClick is protected, so it is invoked through reflection to raise Click without a
        ' mouse. The focused item 1 is b.bmp, which is 20 by 10.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmView.lvwGView, {EventArgs.Empty})
        Assert.Equal(New Size(20, 10), frmView.picGView.Image.Size)

        frmView.tvwFolder.SelectedNode = funAddNode(strOther)
        ' Selecting another folder clears the displayed picture and relists.
        Assert.Null(frmView.picGView.Image)
        Assert.Equal({"c.gif"}, funItemNames())
    End Sub

    <Fact>
    Public Sub Close_MenuClosesForm()
        ' Clicking the close menu item should leave the form disposed.
        frmView.mnuFlClose.PerformClick()
        Assert.True(frmView.IsDisposed)
    End Sub

End Class
