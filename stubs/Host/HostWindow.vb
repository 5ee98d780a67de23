' Stand-in for the page editor, which is not part of this repository: it makes a page, loads the
' group element as the editor does and calls it from one window.
Public Class HostWindow
    Inherits Form

    Public Kernel As New CLMKernel
    Public Groups As New List(Of OBJGrp)
    Public PagePath As String = IO.Path.Combine(IO.Path.GetTempPath(), "page.lmp")
    Public GroupList As New ListView With {.Dock = DockStyle.Left, .Width = 170, .CheckBoxes = True, .MultiSelect = False, .HideSelection = False}
    Public ElementTab As New TabPage("Element")
    Public Grid As New PropertyGrid With {.Dock = DockStyle.Right, .Width = 260}
    Private m_output As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
    Private m_undo As New Label With {.AutoSize = True}

    <STAThread()> Public Shared Sub Main(ByVal args() As String)
        Application.Run(New HostWindow(args))
    End Sub

    ' Makes the page: "Page", one published element per name given (a few when none are), then
    ' two groups; "--page=PATH" names the page file.
    Public Sub New(ByVal args() As String)
        Dim names As New List(Of String)
        For Each arg As String In args
            If arg.StartsWith("--page=") Then PagePath = arg.Substring(7) Else names.Add(arg)
        Next
        If names.Count = 0 Then names.AddRange({"Image1", "Text1", "Button1", "Menu1"})
        For Each name As String In names
            Dim obj As CLMObject = Kernel.AddObject(name, "")
            obj.ManageObject = New KernelManageObject.CLMManageObject
            obj.ManageObject.Init(obj)
        Next
        Dim thumbnails As New ImageList With {.ImageSize = New Size(32, 32)}
        For Each name As String In {"Group1", "Group2"}
            Dim obj As CLMObject = Kernel.AddObject(name, GetType(OBJGrp).Assembly.ManifestModule.Name)
            Dim grp As New OBJGrp
            grp.Init(obj)
            obj.ManageObject = grp
            Groups.Add(grp)
            Dim bmp As New Bitmap(32, 32)
            grp.DrawThumbnail(Graphics.FromImage(bmp), 32, 32)
            thumbnails.Images.Add(bmp)
            GroupList.Items.Add(name & " (" & grp.GetPresetName() & ")", Groups.Count - 1)
        Next
        GroupList.LargeImageList = thumbnails
        AddHandler GroupList.SelectedIndexChanged, Sub() If GroupList.SelectedIndices.Count > 0 Then ShowGroup(Groups(GroupList.SelectedIndices(0)))
        AddHandler Grid.PropertyValueChanged, Sub() SelectedGroup().ShowTabElement(ElementTab)
        AddHandler GroupList.ItemChecked, Sub(s, e) Groups(e.Item.Index).m_objectwrp.IsGroupOpen = e.Item.Checked

        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        tabs.TabPages.Add(ElementTab)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        For Each action As KeyValuePair(Of String, Action) In New Dictionary(Of String, Action) From {
                {"Modify", AddressOf ModifyGroup}, {"Save", AddressOf SavePage}, {"Load", AddressOf LoadPage}, {"Export", AddressOf ExportPage}}
            Dim button As New Button With {.Text = action.Key}
            Dim run As Action = action.Value
            AddHandler button.Click, Sub() run()
            bar.Controls.Add(button)
        Next
        bar.Controls.Add(m_undo)
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 170}
        bottom.Controls.AddRange({m_output, bar})
        Controls.AddRange({tabs, Grid, GroupList, bottom})
        Text = "Page editor (stand-in) - " & PagePath
        Size = New Size(900, 600)
        Dim timer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler timer.Tick, Sub() RefreshState()
    End Sub

    Public Function SelectedGroup() As OBJGrp
        If GroupList.SelectedIndices.Count = 0 Then Return Nothing
        Return Groups(GroupList.SelectedIndices(0))
    End Function

    ' The dialog may rename the group, so its tab and settings are shown again.
    Public Sub ModifyGroup()
        If SelectedGroup() Is Nothing Then Exit Sub
        SelectedGroup().Modify()
        ShowGroup(SelectedGroup())
    End Sub

    ' As the editor does when an element is selected: its tab and its settings.
    Public Sub ShowGroup(ByVal grp As OBJGrp)
        grp.ShowTabElement(ElementTab)
        Dim props As LMWebCreatorKernelRes11.ClassBasePropertiesObject = grp.GetPropertyClass()
        props.m_propertygrid = Grid
        Grid.SelectedObject = props
    End Sub

    Private Sub RefreshState()
        m_undo.Text = "Undo steps: " & Kernel.UndoSteps
        For i As Integer = 0 To Groups.Count - 1
            GroupList.Items(i).Text = Groups(i).ObjectName & " (" & Groups(i).GetPresetName() & ")"
            GroupList.Items(i).Checked = Groups(i).m_objectwrp.IsGroupOpen
        Next
    End Sub

    Private Sub ShowFile(ByVal path As String)
        m_output.Text = path & vbCrLf & String.Join(vbCrLf, IO.File.ReadAllLines(path))
    End Sub

    ' Each group's marker line, then what the group saves, then the closing brace.
    Public Sub SavePage()
        Dim fio As New KernFileIO.KernFileIO(PagePath, True)
        For Each grp As OBJGrp In Groups
            fio.WriteString(grp.SetPageMarkerTag())
            grp.Save(fio)
            fio.WriteString("}")
        Next
        fio.Close()
        ShowFile(PagePath)
    End Sub

    Public Sub LoadPage()
        Dim fio As New KernFileIO.KernFileIO(PagePath, False)
        Dim line As String = Nothing
        m_output.Text = "Loaded " & PagePath
        For Each grp As OBJGrp In Groups
            fio.LoadStringW(line)
            Dim loaded As Boolean = grp.Load(fio)
            fio.LoadStringW(line)
            m_output.AppendText(vbCrLf & grp.ObjectName & ": " & IIf(loaded, IIf(grp.m_objectwrp.IsGroupOpen, "open", "closed"), "unreadable"))
        Next
        fio.Close()
        RefreshState()
    End Sub

    ' The page's script for the groups, in a file beside the page file.
    Public Function ExportPage() As String
        Dim path As String = IO.Path.ChangeExtension(PagePath, ".html")
        Dim fio As New KernFileIO.KernFileIO(path, True)
        For Each grp As OBJGrp In Groups
            Dim name As String = grp.ObjectName
            Dim w, h As Integer
            grp.GetDefaultWH(w, h)
            grp.ExportCSSObject(fio, "", "", name, Groups.IndexOf(grp), grp.m_objectwrp.IsInitialyVisible, 0, 0, w, h)
            grp.ExportHTMLLayoutObjectPre(fio, "", "", name, name, Groups.IndexOf(grp))
            grp.ExportToDHTML(fio, name, "")
        Next
        fio.Close()
        ShowFile(path)
        Return path
    End Function
End Class
