Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test for each job, through Form1's event handlers as its controls raise them. Map data
''' lives in wGetMap's module state, so the tests do not run in parallel.
''' </summary>
Public Class JobTests
    ' Nodes 1, 2 and 4 in a row with node 3 above node 2; opens at 1 and 3; blockages on the edges
    ' 2-4 and 2-3.
    Friend Const TMap As String = "4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 10  2 10"

    ''' <summary>
    ''' Writes the text to a fresh temporary file and returns the message ReadMap gives for it. The
    ''' callers treat an empty string as success.
    ''' </summary>
    Friend Shared Function LoadMap(ByVal text As String) As String
        Return wGetMap.ReadMap(WriteMap(text))
    End Function

    ''' <summary>
    ''' GetTempFileName creates an empty file with a unique name, and WriteAllText then overwrites
    ''' it. These files are never deleted.
    ''' </summary>
    Friend Shared Function WriteMap(ByVal text As String) As String
        Dim file As String = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, text)
        Return file
    End Function

    ''' <summary>
    ''' Looks up a non-public instance method by name on the target's runtime type and invokes it
    ''' with the event arguments. Calling protected OnXxx methods this way makes a control raise its
    ''' event as if a user had acted. A name that does not resolve gives Nothing, and the Invoke
    ''' call then fails.
    ''' </summary>
    Private Shared Function Raise(ByVal target As Object, ByVal name As String, ByVal e As EventArgs) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Function

    ''' <summary>
    ''' Reads Form1's private instance fields by name. A renamed field returns Nothing, so the test
    ''' fails at GetValue rather than passing silently.
    ''' </summary>
    Private Shared Function Field(ByVal name As String) As FieldInfo
        Return GetType(Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>Loads a map into a started form, as OpenMapWrapper does, and paints it.</summary>
    Private Shared Function PaintedForm(Optional ByVal map As String = TMap) As Form1
        Dim form As New Form1
        ' Raising OnLoad runs the form's Load handling, as a real start-up would.
        Raise(form, "OnLoad", EventArgs.Empty)
        Dim file As String = WriteMap(map)
        ' Each of the three checks must accept the file before the form is treated as having a
        ' map.
        Assert.Equal("", wGetMap.VerifyData(file, 0))
        Assert.Equal("", wGetMap.ReadMap(file))
        Assert.True(String.IsNullOrEmpty(wGetMap.VerifyMap()))
        ' The flag is set by hand because this helper opens the map without going through the
        ' form's dialog.
        Field("stateMapLoaded").SetValue(form, True)
        ' Painting into an off-screen bitmap the size of Panel1 runs the paint handler without
        ' showing a window. The screenX and screenY arrays read after this hold the drawn
        ' positions.
        Using bmp As New Bitmap(form.Panel1.Width, form.Panel1.Height), g As Graphics = Graphics.FromImage(bmp)
            Raise(form.Panel1, "OnPaint", New PaintEventArgs(g, form.Panel1.ClientRectangle))
        End Using
        Return form
    End Function

    ''' <summary>Turns on node clicking and presses and releases the mouse on each node.</summary>
    Private Shared Function ClickedPath(ByVal ParamArray nodes() As Integer) As Form1
        Dim form As Form1 = PaintedForm()
        ' Both arrays are indexed by node number, starting at 1.
        Dim sx() As Integer = Field("screenX").GetValue(form)
        Dim sy() As Integer = Field("screenY").GetValue(form)
        Raise(form.btnSelectPathManually, "OnClick", EventArgs.Empty)
        For Each n As Integer In nodes
            ' The click lands 3 pixels right of and above each node's drawn point. Selection must
            ' therefore accept points near a node, not only its exact centre.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, sx(n) + 3, sy(n) - 3, 0)
            Raise(form.Panel1, "OnMouseDown", e)
            Raise(form.Panel1, "OnMouseUp", e)
        Next
        Return form
    End Function

    ''' <summary>
    ''' CallerFilePath fills in this source file's compile-time path. For example,
    ''' repo/tests/JobTests.vb goes to repo/tests and then to repo.
    ''' </summary>
    Private Shared Function RepoDir(<CallerFilePath> Optional ByVal source As String = "") As String
        Return Path.GetDirectoryName(Path.GetDirectoryName(source))
    End Function

    <Fact>
    Public Sub Start()
        Dim form As New Form1
        Raise(form, "OnLoad", EventArgs.Empty)
        Assert.Equal("no map is open", form.StatusBar1.Text)
        Assert.False(form.btnSelectPathManually.Enabled)
    End Sub

    <Fact>
    Public Sub OpenMapDrawsItsNodes()
        Dim form As Form1 = PaintedForm()
        Dim sx() As Integer = Field("screenX").GetValue(form)
        Dim sy() As Integer = Field("screenY").GetValue(form)
        ' x runs from pixel 50 to Width - 60, and y is flipped between Height - 40 and 30.
        Assert.Equal({50, form.Panel1.Width - 60}, {sx(1), sx(4)})
        ' Nodes 2 and 3 share world x 20, so they share one screen column.
        Assert.Equal(sx(2), sx(3))
        ' Node 2 has the lowest y (0) and maps to Height - 40, while node 3 has the highest y (20)
        ' and maps to 30.
        Assert.Equal({form.Panel1.Height - 40, 30}, {sy(2), sy(3)})
        ' A corridor whose nodes share one x still draws, at the left edge.
        sx = Field("screenX").GetValue(PaintedForm("2 1 1 1  0 0 0  0 20 0  1 2 10  1  1 10"))
        Assert.Equal({50, 50}, {sx(1), sx(2)})
    End Sub

    <Fact>
    Public Sub SelectPath()
        ' Goes east to the end node 4, reverses back to 2, then turns up to 3.
        Dim form As Form1 = ClickedPath(1, 2, 4, 2, 3)
        Assert.Equal("1, 2, 4, 2, 3", form.txtPathNodeDisp.Text)
        ' The lowercase entries fall on the two steps that first cross the blocked edges 2-4 and
        ' 2-3.
        Assert.Equal(">, F, f, B, r", form.txtActDisp.Text)
        ' Both blockage flags, indexed from 1, are set once the path has crossed both blocked
        ' edges.
        Assert.Equal({1, 1}, {wGetMap.BlockFlags(1), wGetMap.BlockFlags(2)})
    End Sub

    <Fact>
    Public Sub Back()
        Dim form As Form1 = ClickedPath(1, 2, 4, 2, 3)
        Raise(form.btnBack, "OnClick", EventArgs.Empty)
        Assert.Equal("1, 2, 4, 2", form.txtPathNodeDisp.Text)
        Assert.Equal(">, F, f, B", form.txtActDisp.Text)
        ' Blockage 2 sits on edge 2 (2-3), so undoing the last step also clears its flag.
        Assert.Equal(0, wGetMap.BlockFlags(2))
    End Sub

    <Fact>
    Public Sub SavePath()
        ClickedPath(1, 2, 4, 2, 3)
        Dim file As String = Path.GetTempFileName()
        ' SavePathFile works from the module state that ClickedPath left, so the form itself is
        ' not needed here. The expected text ends its lines with bare CR characters.
        wGetMap.SavePathFile(file)
        Assert.Equal("int PathSize = 4;" & vbCr & "char * Path = ""fBr"";" & vbCr, System.IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub UploadReachesTheStandIn()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Both paths are quoted so spaces survive the shell, and the script finishes before the
        ' upload starts.
        Process.Start("sh", """" & Path.Combine(RepoDir(), "stubs", "layout.sh") & """ """ & dir & """").WaitForExit()
        Dim old As String = Environment.CurrentDirectory
        ' The upload runs with the new directory as the current one, and the Finally block
        ' restores the old directory even if it throws.
        Environment.CurrentDirectory = dir
        Try
            wSystemComm.UploadJob()
        Finally
            Environment.CurrentDirectory = old
        End Try
        Dim log As String = Path.Combine(dir, "stubs.log")
        ' Polls up to 100 times at 100 ms, about ten seconds, because the log can appear after
        ' UploadJob has returned.
        For i As Integer = 1 To 100
            If System.IO.File.Exists(log) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.StartsWith("uploadprog.bat", System.IO.File.ReadAllText(log))
    End Sub
End Class
