' Windows Forms wants one thread at a time, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test gets the page as the host window makes it: Page, Image1, Text1, Form1, Menu1, then
' Group1 and Group2.
Public Class GroupTests
    ''' <summary>
    ''' xUnit makes a new instance of the test class for each test, so every test starts from a
    ''' fresh host window with no undo steps and no saved page.
    ''' </summary>
    Private m_host As New HostWindow({"Image1", "Text1", "Form1", "Menu1"})

    ''' <summary>
    ''' Index 0 is Group1 and index 1 is Group2, as the name check in the first test and the export
    ''' lines show.
    ''' </summary>
    Private Function Group(ByVal index As Integer) As OBJGrp
        Return m_host.Groups(index)
    End Function

    ''' <summary>
    ''' The member names come back through the array argument and are joined with commas and no
    ''' spaces, so an empty group compares as "" and two members as "Image1,Menu1".
    ''' </summary>
    Private Function Members(ByVal grp As OBJGrp) As String
        Dim names() As String = Nothing
        grp.m_objectwrp.GroupGetListObjects(names)
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Walks every item index from 0 to Count minus 1, so each expected string in the tests also
    ''' fixes the order of the list.
    ''' </summary>
    Private Function Listed(ByVal list As LMWebCreatorKernelRes11.LMCheckedListBox) As String
        Return String.Join(",", Enumerable.Range(0, list.Items.Count).Select(Function(i) list.GetNameItem(i)))
    End Function

    ''' <summary>
    ''' Indexes run over the ticked items only, not over all items, so the result holds just the
    ''' ticked names in their list order.
    ''' </summary>
    Private Function Ticked(ByVal list As LMWebCreatorKernelRes11.LMCheckedListBox) As String
        Return String.Join(",", Enumerable.Range(0, list.CheckedItemsCount).Select(Function(i) list.GetCheckedItem(i)))
    End Function

    ''' <summary>
    ''' Ticks by the item's shown text. The tab tests show that a tick made this way goes through
    ''' the same handling as a click, which writes the members and the undo steps.
    ''' </summary>
    Private Sub Tick(ByVal list As LMWebCreatorKernelRes11.LMCheckedListBox, ByVal name As String)
        list.SetItemChecked(list.Items.IndexOf(name), True)
    End Sub

    ' Answers each message box shown while it runs, as a user would, so that no test waits on one.
    Private Function Answering(ByVal result As DialogResult) As Timer
        ' A Windows Forms timer is serviced by whichever message loop is pumping, so it still
        ' fires while a modal message box runs its own loop.
        Dim timer As New Timer With {.Interval = 100, .Enabled = True}
        ' The modal forms are collected with ToList before any result is set, because setting
        ' DialogResult closes a modal form and would change OpenForms during the enumeration.
        AddHandler timer.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.DialogResult = result)
        Return timer
    End Function

    ' Leaves the name box as a user would; True when the name is refused.
    Private Function Refused(ByVal box As TextBox) As Boolean
        Dim e As New CancelEventArgs
        ' Disposing the timer at End Using stops it, so answers are given only while validation
        ' runs.
        Using Answering(DialogResult.OK)
            ' OnValidating is protected, so reflection calls it directly. This runs the box's
            ' Validating handlers without moving focus.
            GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {e})
        End Using
        ' A Validating handler refuses by setting Cancel, and that value is read back here.
        Return e.Cancel
    End Function

    <Fact> Public Sub InitMakesAVirtualGroupWithoutShowAndHide()
        Dim obj As CLMObject = Group(0).m_objectwrp
        Dim names() As String = Nothing, descriptions() As String = Nothing
        obj.GetActionsName(names)
        obj.GetActionsDescription(descriptions)
        ' A new group reports exactly two actions, with names and descriptions in matching order,
        ' and neither is a Show or Hide action.
        Assert.True(obj.isGroup)
        Assert.True(Group(0).IsVirtual)
        Assert.IsType(Of GroupPropertyClass)(Group(0).GetPropertyClass())
        Assert.Equal({"MoveTo(x,y);", "SetZIndex(z);"}, names)
        Assert.Equal({"Moves the element to x, y", "Puts the element on layer z"}, descriptions)
        Assert.Equal("Group", Group(0).GetPresetName())
        Assert.Equal("Group1", Group(0).ObjectName)
        ' The magenta background is drawn transparent, the frame is not.
        Dim bmp As New Bitmap(32, 32)
        ' Graphics.FromImage draws onto the bitmap itself, so pixel (0,0) must have alpha 0 and
        ' pixel (3,3) alpha 255.
        Group(0).DrawThumbnail(Graphics.FromImage(bmp), 32, 32)
        Assert.Equal(0, bmp.GetPixel(0, 0).A)
        Assert.Equal(255, bmp.GetPixel(3, 3).A)
    End Sub

    <Fact> Public Sub SaveWritesTheOpenStateAndLoadReadsItBack()
        ' A fresh temp file keeps each test's saved page apart from the others.
        m_host.PagePath = IO.Path.GetTempFileName()
        Group(0).m_objectwrp.IsGroupOpen = True
        m_host.SavePage()
        ' Each group is written as three lines, GROUP {, its open state as 1 or 0, and }, in group
        ' order. Group2 was never opened, so its state is 0.
        Assert.Equal({"GROUP {", "1", "}", "GROUP {", "0", "}"}, IO.File.ReadAllLines(m_host.PagePath))
        ' Both states are flipped before loading, so the assertions after LoadPage pass only if
        ' the file's values replaced them.
        Group(0).m_objectwrp.IsGroupOpen = False
        Group(1).m_objectwrp.IsGroupOpen = True
        m_host.LoadPage()
        Assert.True(Group(0).m_objectwrp.IsGroupOpen)
        Assert.False(Group(1).m_objectwrp.IsGroupOpen)
        ' An unreadable value is refused and leaves the state as it was.
        IO.File.WriteAllLines(m_host.PagePath, {"open"})
        ' The reader is opened directly on the one-line file, so Group1's Load finds "open" where
        ' the saved form has 1 or 0.
        Dim fio As New KernFileIO.KernFileIO(m_host.PagePath, False)
        Assert.False(Group(0).Load(fio))
        fio.Close()
        Assert.True(Group(0).m_objectwrp.IsGroupOpen)
    End Sub

    <Fact> Public Sub ExportListsThePublishedMembersOfEachGroup()
        m_host.PagePath = IO.Path.GetTempFileName()
        Dim obj As CLMObject = Nothing
        ' GetObjectFromName fills obj by reference, so one variable serves both lookups.
        m_host.Kernel.GetObjectFromName("Form1", obj)
        ' Giving Form1 a manage object and taking Text1 off publishing leaves Image1 as the only
        ' exported member of Group1, as the objlist lines check.
        obj.ManageObject = New LMForm
        m_host.Kernel.GetObjectFromName("Text1", obj)
        obj.PublishOnInternet = False
        ' The page itself, entry 0, is never listed even when it bears the group's name.
        Group(0).m_objectwrp.GroupSetListObjects({"Page", "Image1", "Text1", "Form1"})
        Group(1).m_objectwrp.GroupSetListObjects({"Menu1"})
        Group(0).m_objectwrp.IsInitialyVisible = False
        Dim lines() As String = IO.File.ReadAllLines(m_host.ExportPage())
        Assert.StartsWith("#Group1 {", lines(0))
        Assert.Equal({"objlist = new Array();", "objlist[0] = ""Image1"";", "LMObjects[objindex++] = LMGroup(""Group1"",0,objlist);"}, lines.Skip(2).Take(3))
        ' Skip(7) takes Group2's three lines through to the end of the file, so nothing may follow
        ' them.
        Assert.Equal({"objlist = new Array();", "objlist[0] = ""Menu1"";", "LMObjects[objindex++] = LMGroup(""Group2"",1,objlist);"}, lines.Skip(7))
    End Sub

    ''' <summary>
    ''' An empty subclass is enough to give Form1 a manage object.
    ''' </summary>
    Private Class LMForm
        Inherits KernelManageObject.CLMManageObject
    End Class

    <Fact> Public Sub DialogListsTheViewsAndWritesTicksAndVisibilityOnOk()
        Group(1).m_objectwrp.GroupSetListObjects({"Form1"})
        Dim frm As New FormGroup(Group(0), Group(0).m_objectwrp)
        frm.Show()
        ' The dialog fills itself when it is activated, which a window manager would do.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
        ' The default view lists Menu1 first and Image1 last, and leaves out Form1, which Group2
        ' already holds.
        Assert.Equal("Menu1,Text1,Image1", Listed(frm.lbElements))
        ' The group's own name, left unchanged, is not taken for another element's.
        Assert.False(Refused(frm.txtName))
        frm.RadioShowAll.Checked = True
        ' The all view adds Form1, followed by two spaces and its holding group's name in
        ' parentheses.
        Assert.Equal("Menu1,Form1  (Group2),Text1,Image1", Listed(frm.lbElements))
        frm.RadioShowNotUse.Checked = True
        ' The ticks are made in the not-used view.
        Tick(frm.lbElements, "Image1")
        Tick(frm.lbElements, "Menu1")
        frm.chkDisplayAppear.Checked = False
        frm.ButOk.PerformClick()
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal("Image1,Menu1", Members(Group(0)))
        Assert.False(Group(0).m_objectwrp.IsInitialyVisible)
        ' Group2 still holds Form1, so OK writes only the dialog's own group.
        Assert.Equal("Form1", Members(Group(1)))
    End Sub

    <Fact> Public Sub TabTickPushesAnUndoStepAndWritesTheMembers()
        m_host.ShowGroup(Group(0))
        ' ShowGroup places a TabGroup as the first control of the element tab.
        Dim tab As TabGroup = m_host.ElementTab.Controls(0)
        Tick(tab.lbElements, "Text1")
        ' One tick counts as exactly one undo step.
        Assert.Equal(1, m_host.Kernel.UndoSteps)
        Assert.Equal("Text1", Members(Group(0)))
        Assert.False(Refused(tab.txtName))
    End Sub

    <Fact> Public Sub TabTakesBackATickDeclinedForAnotherGroupsElement()
        Group(1).m_objectwrp.GroupSetListObjects({"Form1"})
        m_host.ShowGroup(Group(0))
        Dim tab As TabGroup = m_host.ElementTab.Controls(0)
        tab.RadioShowAll.Checked = True
        ' The count is taken after the view change, so only the ticks below are measured.
        Dim undo As Integer = m_host.Kernel.UndoSteps
        ' Answering No declines taking Form1 from Group2. The tick must then be taken back with no
        ' undo step and nothing left ticked.
        Using Answering(DialogResult.No)
            Tick(tab.lbElements, "Form1  (Group2)")
            Assert.Equal(undo, m_host.Kernel.UndoSteps)
            Assert.Empty(tab.lbElements.CheckedIndices)
            ' A plain tick still goes through while answers are being given.
            Tick(tab.lbElements, "Text1")
        End Using
        Assert.Equal("Text1", Members(Group(0)))
        Assert.Equal("Form1", Members(Group(1)))
    End Sub

    <Fact> Public Sub TabReusedForAnotherGroupShowsThatGroupsMembers()
        ' Each group starts with one different member, so switching groups must change the ticks.
        Group(0).m_objectwrp.GroupSetListObjects({"Image1"})
        Group(1).m_objectwrp.GroupSetListObjects({"Form1"})
        m_host.ShowGroup(Group(0))
        Dim tab As TabGroup = m_host.ElementTab.Controls(0)
        ' From the "all" view, then from the "not used" view.
        tab.RadioShowAll.Checked = True
        Dim undo As Integer = m_host.Kernel.UndoSteps
        m_host.ShowGroup(Group(1))
        Assert.Equal("Form1", Ticked(tab.lbElements))
        m_host.ShowGroup(Group(0))
        Assert.Equal("Image1", Ticked(tab.lbElements))
        ' Back on Group1, the list again matches the default listing, without Form1.
        Assert.Equal("Menu1,Text1,Image1", Listed(tab.lbElements))
        ' Switching groups and redrawing the ticks adds no undo step.
        Assert.Equal(undo, m_host.Kernel.UndoSteps)
    End Sub

    <Fact> Public Sub GridEditorWritesTheTickedMembersOnOkOnly()
        m_host.ShowGroup(Group(0))
        ' The editor is fetched from the Elements property, the way the property grid would get
        ' it.
        Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(m_host.Grid.SelectedObject)("Elements")
        Dim editor As Drawing.Design.UITypeEditor = prop.GetEditor(GetType(Drawing.Design.UITypeEditor))
        Dim cancel As New EditorService(m_host.Grid.SelectedObject, False)
        editor.EditValue(cancel, cancel, Nothing)
        ' Cancel leaves the group empty even though Text1 was ticked in the dialog.
        Assert.Equal("", Members(Group(0)))
        Dim ok As New EditorService(m_host.Grid.SelectedObject, True)
        editor.EditValue(ok, ok, Nothing)
        Assert.Equal("Text1", Members(Group(0)))
        Assert.Equal("Text1", prop.GetValue(m_host.Grid.SelectedObject))
        ' Only the OK edit counts, giving one undo step in all.
        Assert.Equal(1, m_host.Kernel.UndoSteps)
    End Sub

    ' What the property grid hands to an editor; instead of showing UCGroup modally, it ticks
    ' Text1 and presses OK or Cancel.
    Private Class EditorService
        Implements ITypeDescriptorContext, Windows.Forms.Design.IWindowsFormsEditorService
        ''' <summary>
        ''' The object being edited, handed back as the context's Instance.
        ''' </summary>
        Private m_instance As Object
        ''' <summary>
        ''' Chooses whether ShowDialog presses OK or Cancel.
        ''' </summary>
        Private m_ok As Boolean

        Public Sub New(ByVal instance As Object, ByVal ok As Boolean)
            m_instance = instance
            m_ok = ok
        End Sub

        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements Windows.Forms.Design.IWindowsFormsEditorService.ShowDialog
            ' The implicit conversion throws if the editor's dialog is not a UCGroup.
            Dim uc As UCGroup = dialog
            ' Shown without a modal loop, so this thread carries on to tick and click.
            uc.Show()
            uc.lbElements.SetItemChecked(uc.lbElements.Items.IndexOf("Text1"), True)
            If m_ok Then uc.ButOk.PerformClick() Else uc.ButCancel.PerformClick()
            ' The result set by the pressed button is what the editor receives, as if a modal
            ' ShowDialog had returned.
            Return uc.DialogResult
        End Function

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Returning itself answers the request for the editor service and any other.
            Return Me
        End Function

        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
            Get
                Return m_instance
            End Get
        End Property

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

        ''' <summary>
        ''' Returning True lets the change go ahead.
        ''' </summary>
        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Sub CloseDropDown() Implements Windows.Forms.Design.IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Sub DropDownControl(ByVal control As Control) Implements Windows.Forms.Design.IWindowsFormsEditorService.DropDownControl
        End Sub
    End Class
End Class
