Imports System.IO
Imports System.Reflection
Imports ImageMagick
Imports Xunit

Public Class Form1Tests
    Implements IDisposable

    ' The form comes first, as at the program's start, before Magick.NET makes any image.
    Private ReadOnly form As New Form1()
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Private Declare Function chmod Lib "libc" (path As String, mode As Integer) As Integer
    Private Declare Function setfsuid Lib "libc" (fsuid As Integer) As Integer

    Public Sub New()
        form.Show()
        Directory.CreateDirectory(root)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(root, True)
    End Sub

    Private Sub MakeImage(name As String, width As Integer, height As Integer)
        Dim fpath = Path.Combine(root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(fpath))
        Using img As New MagickImage(MagickColors.Red, width, height)
            img.Write(fpath)
        End Using
    End Sub

    Private Function Rename(searchIn As String) As String()
        form.TextBoxSearchIn.Text = searchIn
        form.ButtonSubmit.PerformClick()
        Return form.TextBoxOutput.Lines
    End Function

    Private Function Found(paths As IEnumerable(Of String)) As String()
        Return paths.Select(Function(f) f.Substring(root.Length + 1)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Private Function Names() As String()
        Return Found(Directory.GetFiles(root, "*", SearchOption.AllDirectories))
    End Function

    <Fact>
    Public Sub Absolute_PutsThePixelSizeIntoEachNonSquareImageName()
        For Each ext In {"jpg", "jpeg", "png", "gif", "bmp", "tif", "tga"}
            MakeImage("wide." & ext, 30, 20)
        Next
        MakeImage("square.png", 20, 20)
        MakeImage("sized(30x20).png", 30, 20)
        File.WriteAllText(Path.Combine(root, "notes.txt"), "text")

        Dim output = Rename(root)

        Assert.Equal({"notes.txt", "sized(30x20).png", "square.png", "wide(30x20).bmp", "wide(30x20).gif", "wide(30x20).jpeg",
                      "wide(30x20).jpg", "wide(30x20).png", "wide(30x20).tga", "wide(30x20).tif"}, Names())
        Assert.Equal("=> " & Path.Combine(root, "wide(30x20).png"), output(Array.IndexOf(output, Path.Combine(root, "wide.png")) + 1))
        Assert.Equal("Done.", output.Last())
    End Sub

    <Fact>
    Public Sub Relative_ScalesTheLongerSideTo100()
        MakeImage("wide.png", 200, 100)
        MakeImage("tall.png", 50, 80)
        form.RadioButtonRelativeSize.Checked = True

        Rename(root)

        Assert.Equal({"tall(62x100).png", "wide(100x50).png"}, Names())
    End Sub

    <Fact>
    Public Sub IncludeSubFolders_DecidesWhetherSubFoldersAreRenamed()
        MakeImage("top.png", 30, 20)
        MakeImage(Path.Combine("sub", "deep.png"), 30, 20)

        form.CheckBoxRecursive.Checked = False
        Rename(root)
        Assert.Equal({Path.Combine("sub", "deep.png"), "top(30x20).png"}, Names())

        form.CheckBoxRecursive.Checked = True
        Rename(root)
        Assert.Equal({Path.Combine("sub", "deep(30x20).png"), "top(30x20).png"}, Names())

        ' A sub folder that the user cannot read is reported, and the folders after it are still renamed.
        MakeImage(Path.Combine("next", "z.png"), 30, 20)
        Directory.CreateDirectory(Path.Combine(root, "sub", "locked"))
        chmod(Path.Combine(root, "sub", "locked"), 0)
        chmod(Path.Combine(root, "next"), &O777)
        Dim output As String()
        setfsuid(65534) ' root reads any folder, so read as nobody; a user other than root keeps its own
        Try
            output = Rename(root & vbLf & Path.Combine(root, "next"))
        Finally
            setfsuid(0)
        End Try
        Assert.Contains("Error processing folder: " & root, output)
        Assert.Equal({Path.Combine("next", "z(30x20).png"), Path.Combine("sub", "deep(30x20).png"), "top(30x20).png"}, Names())
    End Sub

    <Fact>
    Public Sub SeveralFolders_OneALineQuotedOrNot_LinesThatAreNoFolderSkipped()
        MakeImage(Path.Combine("a", "x.png"), 30, 20)
        MakeImage(Path.Combine("b", "y.png"), 30, 20)

        Dim output = Rename("""" & Path.Combine(root, "a") & """" & vbCrLf & Path.Combine(root, "missing") & vbLf & Path.Combine(root, "b"))

        Assert.Equal({Path.Combine("a", "x(30x20).png"), Path.Combine("b", "y(30x20).png")}, Names())
        Assert.Equal("Done.", output.Last())
    End Sub

    <Fact>
    Public Sub FileThatIsNoImage_IsReportedAndTheOthersAreStillRenamed()
        File.WriteAllText(Path.Combine(root, "broken.jpg"), "no image")
        MakeImage("good.png", 30, 20)

        Dim output = Rename(root)

        Assert.Equal("Error processing file: " & Path.Combine(root, "broken.jpg"), output(Array.FindIndex(output, Function(l) l.StartsWith("Error: ")) - 1))
        Assert.Equal({"broken.jpg", "good(30x20).png"}, Names())
    End Sub

    <Fact>
    Public Sub GetDirectoryContents_FiltersExcludesAndRecurses()
        For Each name In {"a.png", "b.txt", Path.Combine("keep", "c.png"), Path.Combine("keep", "inner", "e.png"), Path.Combine("skip", "d.png")}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(root, name)))
            File.WriteAllText(Path.Combine(root, name), "")
        Next

        Assert.Equal({"a.png", Path.Combine("keep", "c.png"), Path.Combine("keep", "inner", "e.png"), Path.Combine("skip", "d.png")},
                     Found(form.GetDirectoryContents(root, True, "\.png$")))
        Assert.Equal({"a.png", "b.txt", "keep", "skip"}, Found(form.GetDirectoryContents(root, False)))
        Assert.Equal({"a.png", Path.Combine("keep", "c.png")},
                     Found(form.GetDirectoryContents(root, True, "\.png$", New List(Of String) From {"^skip$"}, New List(Of String) From {"[\\/]inner$"})))
        Assert.Equal({"keep", Path.Combine("keep", "inner"), "skip"}, Found(form.GetDirectoryContents(root, onlyDirs:=True)))
    End Sub

    <Fact>
    Public Sub ClickingTheOutputBox_SelectsAllItsText()
        Rename(root)

        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.TextBoxOutput, {EventArgs.Empty})

        Assert.Equal(form.TextBoxOutput.Text, form.TextBoxOutput.SelectedText)
    End Sub
End Class
