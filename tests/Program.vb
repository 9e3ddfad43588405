Imports KinGUIIControls
Imports KinGUIIv21

''' <summary>The program's own default instances, as its forms reach them.</summary>
Public Module Program
    Public ReadOnly Property Start As frmStart
        Get
            Return KinGUIIv21.My.MyProject.Forms.frmStart
        End Get
    End Property

    Public ReadOnly Property ResidueDialog As frmResidueData
        Get
            Return KinGUIIv21.My.MyProject.Forms.frmResidueData
        End Get
    End Property

    ''' <summary>A fresh pathway window as frmStart.Main, shown without blocking.</summary>
    Public Function NewMain() As frmPathWay
        ' Start.Main must refer to one live pathway window, so any earlier window is disposed
        ' first. ResidueDialog is disposed here because a disposed My.Forms default instance is
        ' rebuilt on next access, which gives each new window an empty residue dialog.
        If Start.Main IsNot Nothing Then Start.Main.Dispose()
        ResidueDialog.Dispose()
        ' myCaller is set in the object initializer, so it is already in place when Show raises
        ' Load.
        Start.Main = New frmPathWay With {.myCaller = Start}
        ' Show returns at once, unlike ShowDialog, so the test keeps running on the UI thread
        ' while the window stays open.
        Start.Main.Show()
        Return Start.Main
    End Function

    Public Function Compartment(ByVal form As frmPathWay, ByVal position As ePosition) As KinGUIICompartment
        ' The SinkParentPosition check leaves out sinks, which carry their parent's position
        ' there. First throws InvalidOperationException when nothing matches, and that fails the
        ' test.
        Return form.Controls.OfType(Of KinGUIICompartment).First(Function(c) c.PathwayPosition = position AndAlso c.SinkParentPosition = ePosition.NotDefined)
    End Function

    Public Function Sink(ByVal form As frmPathWay, ByVal parent As ePosition) As KinGUIICompartment
        ' Every sink has PathwayPosition Sink, so the parent's position is the only thing that
        ' tells one sink from another.
        Return form.Controls.OfType(Of KinGUIICompartment).First(Function(c) c.PathwayPosition = ePosition.Sink AndAlso c.SinkParentPosition = parent)
    End Function

    Public Function Arrow(ByVal form As frmPathWay, ByVal parent As ePosition, ByVal metabolite As ePosition) As KinGUIIArrow
        ' An arrow is picked by the compartment it starts from and the position it leads to. For
        ' example, Arrow(main, A0, A1) is the arrow from the parent to M1.
        Return form.Controls.OfType(Of KinGUIIArrow).First(Function(a) a.ParentPosition = parent AndAlso a.MetabolitePosition = metabolite)
    End Function

    Public Sub Click(ByVal control As Control)
        ' OnClick is protected, so it is reached through reflection on the runtime type. This
        ' raises Click and runs the control's own click handling, the same path a user's click
        ' takes.
        control.GetType.GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Raises Activated, as a window manager does when the form gets the focus.</summary>
    Public Sub Activate(ByVal form As Form)
        form.GetType.GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
    End Sub

    Public Function DataFile(ByVal name As String) As String
        ' Data files are resolved against the test assembly's folder, so the working directory
        ' does not matter.
        Return Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "data", name)
    End Function

    Public Function NewFolder() As String
        ' Format "N" writes the GUID as 32 digits with no hyphens. Each call therefore gets its
        ' own folder, and tests never share output. The folders are never deleted.
        Dim folder = Path.Combine(Path.GetTempPath(), "kinguiitest" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Main with A0 (Parent) -> A1 (M1) -> sinks, data loaded and assigned through the dialog.</summary>
    Public Function MainWithPathway() As frmPathWay
        Dim main = NewMain()
        ' These three clicks build the parent-to-M1 step and a sink for each of the two
        ' compartments.
        Click(Arrow(main, ePosition.A0, ePosition.A1))
        Click(Arrow(main, ePosition.A0, ePosition.Sink))
        Click(Arrow(main, ePosition.A1, ePosition.Sink))
        ' The data must load, with True returned, before the rows of dgvColumns exist to be
        ' filled.
        Assert.True(ResidueDialog.loadResidueData(DataFile("residues.txt")))
        ' Cell 2 of the first two rows takes the position names A0 and A1. The OK click below
        ' applies them to the compartments.
        ResidueDialog.dgvColumns.Rows(0).Cells(2).Value = "A0"
        ResidueDialog.dgvColumns.Rows(1).Cells(2).Value = "A1"
        Click(ResidueDialog.btnOK)
        Return main
    End Function
End Module

Public Module RHost
    ''' <summary>The R installation stand-in of stubs/, as "Path to R".</summary>
    Public Function Folder() As String
        ' Four ".." steps climb from the assembly folder to stubs/R-host. GetFullPath resolves the
        ' dots, so the path compares equal to RPath and myRPath in SettingsTests.
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "..", "..", "..", "..", "stubs", "R-host"))
    End Function

    ''' <summary>Runs the pathway's scripts through Run and returns the trial path.</summary>
    Public Function RunScripts(ByVal main As frmPathWay) As String
        ' myRPath is an application-wide setting, so it stays set for every later test in the same
        ' process.
        KinGUIIv21.My.MySettingsProperty.Settings.myRPath = Folder()
        main.MySettings.ProjectSettings.TrialPath = NewFolder()
        ' Output names start with TrialName, as in "Trial1 LM SFO  Parent.kgo".
        main.MySettings.ProjectSettings.TrialName = "Trial1"
        ' PerformClick runs the Run handler synchronously on this thread. The returned folder is
        ' where callers look for .kgo, .kgg and .log files.
        main.tsmiRun.PerformClick()
        Return main.MySettings.ProjectSettings.TrialPath
    End Function
End Module

Public Module Grid
    ''' <summary>
    ''' Enters value into the grid row labelled label (under parent, when given), as a user does.
    ''' False when the grid kept the old value.
    ''' </summary>
    Public Function Edit(ByVal grid As PropertyGrid, ByVal label As String, ByVal value As Object, Optional ByVal parent As String = Nothing)
        Dim item = Find(grid, label, parent)
        Dim errorText As String = Nothing
        ' SetValue(Object, ByRef String) is not part of the public GridItem API, so it is looked
        ' up on the runtime type. Invoke writes the ByRef message back into args(1), which is
        ' never read. The Boolean result is False when the grid rejected the value.
        Dim setter = item.GetType.GetMethod("SetValue", {GetType(Object), GetType(String).MakeByRefType})
        Dim args As Object() = {value, errorText}
        Return CBool(setter.Invoke(item, args))
    End Function

    Public Function Find(ByVal grid As PropertyGrid, ByVal label As String, Optional ByVal parent As String = Nothing) As GridItem
        ' The search climbs from the selected item to the root, so rows in every category are
        ' reachable, not just those on the selected branch.
        Dim root = grid.SelectedGridItem
        Do While root.Parent IsNot Nothing
            root = root.Parent
        Loop
        ' A parent label separates rows that share a label, such as "Used optimizer" under
        ' "General". The first match in depth-first order wins.
        Return all(root).First(Function(i) i.Label = label AndAlso (parent Is Nothing OrElse i.Parent.Label = parent))
    End Function

    Private Function all(ByVal item As GridItem) As IEnumerable(Of GridItem)
        ' This builds a pre-order list: the item itself, then each child's whole subtree, one
        ' after another.
        Dim items As New List(Of GridItem) From {item}
        For Each child As GridItem In item.GridItems
            items.AddRange(all(child))
        Next
        Return items
    End Function
End Module
