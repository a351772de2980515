Imports System.IO
Imports System.Text.RegularExpressions
Imports ImageMagick

Public Class Form1
    ''' <summary>
    ''' Binds the native libdl loader so the constructor can preload a shared library by path before
    ''' any managed code touches it.
    ''' </summary>
    Private Declare Function dlopen Lib "libdl.so.2" (fileName As String, flags As Integer) As IntPtr

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' On Unix, open Magick's native library with its own GLib (RTLD_LAZY Or RTLD_DEEPBIND) before Magick.NET loads it beside libgdiplus.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            For Each arch In {"x64", "arm64"}
                ' Both architecture names are tried on every Unix start and the returned handle is
                ' discarded, so a file that is absent or built for the other architecture simply
                ' yields a zero handle and is ignored.
                dlopen(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, $"libMagick.Native-Q8-{arch}.dll.so"), 1 Or 8)
            Next
        End If

    End Sub

    Private Sub ButtonSubmit_Click(sender As Object, e As EventArgs) Handles ButtonSubmit.Click
        Dim folder As String = TextBoxSearchIn.Text

        If String.IsNullOrEmpty(folder) Then
            MessageBox.Show("Enter valid folder path(s).")
            Exit Sub
        End If

        ' Each line of the text box is one folder; empty lines are dropped so blank rows cost
        ' nothing.
        Dim folders = folder.Split(New String() {vbLf, vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim recursive = CheckBoxRecursive.Checked

        Dim output As New List(Of String)
        output.Add("Renaming files...")
        output.Add("")

        For Each f In folders
            ' Surrounding double quotes are stripped first so paths pasted in quoted form pass the
            ' existence check; nonexistent folders are skipped silently with no output line.
            f = f.Trim(""""c)
            If String.IsNullOrEmpty(f) OrElse Not Directory.Exists(f) Then
                Continue For
            End If

            Dim dir As String = f.Trim()
            Dim results As List(Of String)
            Try
                ' The extension regex is matched case-insensitively against full paths; any
                ' exception during traversal, such as a denied subfolder, abandons this whole
                ' folder and is logged instead.
                results = GetDirectoryContents(dir, recursive, "\.(jpg|jpeg|png|gif|bmp|tif|tga)$")
            Catch ex As Exception
                output.Add($"Error processing folder: {dir}")
                output.Add($"Error: {ex.Message}")
                output.Add("")
                Continue For
            End Try
            ' Files whose names already end in "(WxH)" before the extension are skipped, so
            ' running the tool twice does not append a second size tag.
            Dim sizeRegex As String = "\(\d+x\d+\)\.(jpg|jpeg|png|gif|bmp|tif|tga)$"

            For Each fpath In results
                If Regex.IsMatch(fpath, sizeRegex, RegexOptions.IgnoreCase) Then
                    Continue For
                End If

                Try
                    Using img As New MagickImage(fpath)
                        Dim width = img.Width
                        Dim height = img.Height

                        ' Square images are left unrenamed; leaving the loop here still disposes
                        ' the image through Using.
                        If width = height Then
                            Continue For
                        End If

                        Const defaultSize As Integer = 100
                        Dim newWidth, newHeight As Integer

                        If RadioButtonRelativeSize.Checked Then
                            ' VB's "/" is floating-point division, so e.g. 400x200 gives ratio
                            ' 2.0, not an integer quotient.
                            Dim ratio As Double = width / height

                            If width > height Then
                                ' Longer side becomes 100: 400x200 gives 100x50; a portrait
                                ' 200x300 has ratio 0.667, giving height 100 and width CInt(66.67)
                                ' = 67.
                                newWidth = defaultSize
                                newHeight = CInt(defaultSize / ratio)
                            Else
                                newHeight = defaultSize
                                newWidth = CInt(defaultSize * ratio)
                            End If

                        ElseIf RadioButtonAbsoluteSize.Checked Then
                            ' If neither radio button is checked, both sizes stay 0 and the name
                            ' gets "(0x0)".
                            newWidth = width
                            newHeight = height

                        End If

                        ' E.g. photo.JPG at 400x200 in relative mode becomes photo(100x50).JPG,
                        ' keeping the original extension's case.
                        Dim newName As String = Path.GetFileNameWithoutExtension(fpath) & String.Format("({0}x{1})", newWidth, newHeight) & Path.GetExtension(fpath)
                        Dim newPath As String = Path.Combine(Path.GetDirectoryName(fpath), newName)
                        ' File.Move throws if the target name already exists; the catch below logs
                        ' it and the file keeps its name.
                        File.Move(fpath, newPath)

                        output.Add(fpath)
                        output.Add("=> " & newPath)
                        output.Add("")

                    End Using
                Catch ex As Exception
                    output.Add($"Error processing file: {fpath}")
                    output.Add($"Error: {ex.Message}")
                    output.Add("")
                End Try
            Next
        Next

        output.Add("Done.")

        ' Output appears only after every folder is processed, since the list is joined once at
        ' the end.
        TextBoxOutput.Text = String.Join(Environment.NewLine, output)
    End Sub

    ''' <summary>
    ''' Results is shared ByRef across recursive calls, so every level appends to one list that the
    ''' top call returns. Exclusions are regexes tested against the entry name, pathExclusions
    ''' against the full path.
    ''' </summary>
    Public Function GetDirectoryContents(ByVal dir As String, Optional ByVal recursive As Boolean = True, Optional ByVal filter As String = "", Optional ByVal exclusions As List(Of String) = Nothing, Optional ByVal pathExclusions As List(Of String) = Nothing, Optional ByVal onlyDirs As Boolean = False, Optional ByRef results As List(Of String) = Nothing) As List(Of String)
        If results Is Nothing Then
            results = New List(Of String)
        End If
        If exclusions Is Nothing Then
            exclusions = New List(Of String)
        End If
        If pathExclusions Is Nothing Then
            pathExclusions = New List(Of String)
        End If

        Dim files As String() = Directory.GetFileSystemEntries(dir)
        Dim dirs As New List(Of String)
        Dim unsortedFiles As New List(Of String)
        Dim full As List(Of String)

        For Each f In files
            If Directory.Exists(f) Then
                dirs.Add(f)
            Else
                unsortedFiles.Add(f)
            End If
        Next

        If onlyDirs Then
            full = dirs
        Else
            ' Files are placed before subdirectories, so each folder's files are listed ahead of
            ' its descendants' entries.
            full = unsortedFiles.Concat(dirs).ToList()
        End If

        For Each fOrD In full
            Dim exc As Boolean = False

            ' PathExclude
            For Each pExcl In pathExclusions
                If Regex.IsMatch(fOrD, pExcl, RegexOptions.IgnoreCase) Then
                    exc = True
                    Exit For
                End If
            Next
            If exc Then
                Continue For
            End If

            Dim fOrDName = Path.GetFileName(fOrD)

            For Each excl In exclusions
                ' Exclude (folders or files)
                If Regex.IsMatch(fOrDName, excl, RegexOptions.IgnoreCase) Then
                    exc = True
                    Exit For
                End If
            Next
            If exc Then
                Continue For
            End If

            ' Without recursion, directories fall into the file branch and are filtered like
            ' files, so an empty filter lists them too.
            If recursive AndAlso Directory.Exists(fOrD) Then
                ' Dir
                If Directory.Exists(fOrD) Then
                    If onlyDirs Then
                        results.Add(fOrD)
                    End If
                    GetDirectoryContents(fOrD, recursive, filter, exclusions, pathExclusions, onlyDirs, results)
                End If
            Else
                ' File
                If String.IsNullOrEmpty(filter) OrElse Regex.IsMatch(fOrD, filter, RegexOptions.IgnoreCase) Then
                    results.Add(fOrD)
                End If
            End If
        Next

        Return results
    End Function

    ''' <summary>
    ''' Clicking the output selects all of it for easy copying.
    ''' </summary>
    Private Sub TextBoxOutput_Click(sender As Object, e As EventArgs) Handles TextBoxOutput.Click
        TextBoxOutput.SelectAll()
    End Sub

End Class
