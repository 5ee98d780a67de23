' Provides a drop-down editor form for choosing which kernel objects belong to a group, and a
' property class that shows a group's members in a property grid while hiding inherited layout and
' behaviour properties. At construction the form reads the current members into
' m_ListSelectedNames. It then fills a checked list from the kernel's object list according to the
' selected radio button, and re-checks the saved names after every rebuild. Before a view switch
' it copies the checked items back into that array, so choices survive the rebuild. OK writes the
' array to the group, and Cancel closes without writing.
Imports LMWebCreatorKernelRes11
Imports KernelManageObject
Imports LMHypKernelWrp11


Public Partial Class UCGroup
    Inherits System.Windows.Forms.Form

    Dim m_group As OBJGrp
    Dim m_kernel As CLMKernel

    ''' <summary>
    ''' Names here never carry the "  (group)" suffix used for display. The array is the only state
    ''' that carries selections across list rebuilds and into the OK write.
    ''' </summary>
    Public m_ListSelectedNames() As String
    ''' <summary>
    ''' Filled by GetListObjectNameFull and read with the same index as the name list it returns.
    ''' </summary>
    Dim m_hbitmaps() As Integer
    ''' <summary>
    ''' Supplies the localized warning text and caption shown by SaveObjectList.
    ''' </summary>
    Dim m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("IxnoLor.strings", Me.GetType().Assembly)
    Public m_service As System.Windows.Forms.Design.IWindowsFormsEditorService

    Public Sub New(ByVal service As System.Windows.Forms.Design.IWindowsFormsEditorService, ByVal group As OBJGrp)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_service = service
        m_group = group
        ' The kernel is obtained here because lbElements and RefreshElementList both need it.
        m_group.m_objectwrp.GetKernel(m_kernel)

        lbElements.m_kernel = m_kernel
        m_group.m_objectwrp.GroupGetListObjects(m_ListSelectedNames)

        ' If this changes the checked state, the CheckedChanged handler builds the list without
        ' other groups' objects and checks the names loaded just above. It therefore has to come
        ' after those names are read.
        RadioShowNotUse.Checked = True

        LMInitControls(Me.Controls)
    End Sub

    Private Sub ButOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOk.Click

        ' Passing True lets the user answer No to the other-group warning; the form then stays
        ' open and nothing is written.
        If SaveObjectList(True) = False Then Exit Sub

        ' The undo mark is placed before the group's list is replaced.
        m_kernel.UndoPropertyMarkBegin(False)
        m_group.m_objectwrp.GroupSetListObjects(m_ListSelectedNames)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        m_service.CloseDropDown()

    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        m_service.CloseDropDown()
    End Sub

    Private Function SaveObjectList(ByVal warnOtherGroup As Boolean) As Boolean
        Dim objectsFromOtherGroups As Boolean = False
        Dim i As Integer
        Dim strval As String
        Dim Resp As Integer

        ' If the list is empty, the saved names are left as they were and the method returns True.
        If lbElements.Items.Count > 0 Then
            objectsFromOtherGroups = False
            ' If nothing is checked, the upper bound is -1 and the array becomes empty.
            ReDim m_ListSelectedNames(lbElements.CheckedItemsCount - 1)
            For i = 0 To lbElements.CheckedItemsCount - 1
                ' Checked items are read from last to first; with 3 checked, i = 0 takes checked
                ' item 2.
                strval = lbElements.GetCheckedItem(lbElements.CheckedItemsCount - 1 - i)

                ' Removes the suffix that RefreshElementList adds to objects owned by another
                ' group, so "Circle  (Grp2)" is stored as "Circle" and the warning is flagged.
                If ((strval.IndexOf("  (") <> -1) And strval.EndsWith(")") = True) Then
                    strval = strval.Substring(0, strval.IndexOf("  ("))
                    objectsFromOtherGroups = True
                End If

                m_ListSelectedNames(i) = strval
            Next

            ' Asked on OK only, not when the view changes.
            If objectsFromOtherGroups And warnOtherGroup Then
                Resp = MsgBox(m_ResMan.GetString("RES_OBJ_FROM_OTHER_GROUP"), MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, m_ResMan.GetString("RES_WARNING"))
                If Resp = vbNo Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    Private Sub RadioShowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShowAll.CheckedChanged
        ' The current checks are saved only when this button is being unchecked. The button being
        ' checked then rebuilds the list and re-applies the saved names.
        If ((lbElements.Items.Count > 0) And (RadioShowAll.Checked = False)) Then SaveObjectList(False)
        If (RadioShowAll.Checked) Then
            RefreshElementList(True)
            SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub

    Private Sub RadioShowNotUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShowNotUse.CheckedChanged
        If ((lbElements.Items.Count > 0) And (RadioShowNotUse.Checked = False)) Then SaveObjectList(False)
        If RadioShowNotUse.Checked Then
            RefreshElementList(False)
            SelectItemsFromList(m_ListSelectedNames)
        End If
    End Sub
    ''' <summary>
    ''' When showAll is False, objects that belong to other groups are left out.
    ''' </summary>
    Sub RefreshElementList(ByVal showAll As Boolean)
        Dim list() As String
        Dim i As Object
        Dim info As String
        Dim retype() As Integer
        Dim retIndex() As Integer
        Dim hsize As Integer
        Dim lmobj As CLMObject

        lbElements.ItemsClear()

        ' Icons are requested two pixels smaller than the row height.
        hsize = lbElements.ItemHeight - 2
        m_kernel.GetListObjectNameFull(list, retype, retIndex, m_hbitmaps, hsize, hsize)

        lbElements.BeginUpdate()
        ' Walks the kernel list from its last index down to 1, using the same index for the name
        ' and its bitmap.
        For i = UBound(list) To 1 Step -1
            info = ""
            m_kernel.GetObjectFromName(list(i), lmobj)
            If lmobj Is Nothing = False Then
                info = lmobj.Info
            End If
            ' Names the kernel cannot resolve, and groups themselves, are not offered as members.
            If lmobj Is Nothing = False AndAlso lmobj.isGroup = False Then
                ' Ungrouped objects and this group's own members are shown by plain name. Objects
                ' in other groups appear only in the show-all view, as "name  (group)".
                If lmobj.groupName = "" Then
                    lbElements.Add(list(i), info, False, m_hbitmaps(i))
                ElseIf lmobj.groupName = m_group.ObjectName Then
                    lbElements.Add(list(i), info, False, m_hbitmaps(i))
                ElseIf showAll = True Then
                    lbElements.Add(list(i) & "  (" & lmobj.groupName & ")", info, False, m_hbitmaps(i))
                End If
            End If
        Next
        lbElements.EndUpdate()

    End Sub

    Sub SelectItemsFromList(ByRef list() As String)
        Dim i As Integer
        Dim j As Integer
        Dim nameItem As String
        Dim nom As String

        ' A group with no members leaves every item unchecked.
        If list Is Nothing = True Then Exit Sub
        ' Each saved name is compared with every item after its suffix is stripped, so every item
        ' with a matching name is checked.
        For i = 0 To UBound(list)
            For j = 0 To lbElements.Items.Count - 1
                nameItem = lbElements.GetNameItem(j)
                nom = list(i)
                If ((nameItem.IndexOf("  (") <> -1) And nameItem.EndsWith(")") = True) Then
                    nameItem = nameItem.Substring(0, nameItem.IndexOf("  ("))
                End If

                If (nom = nameItem) Then lbElements.SetItemChecked(j, True)
            Next
        Next
    End Sub

End Class

''' <summary>
''' Wraps a group object for a property grid, adding the Elements entry and hiding the inherited
''' properties listed below.
''' </summary>
Public Class GroupPropertyClass
    Inherits ClassBasePropertiesObject
    Public Sub New(ByVal objet As CLMObject, ByVal manobjet As CLMManageObject)
        MyBase.New()
        MyBase.SetObjectBase(objet)
        m_group = manobjet
    End Sub
    Friend m_group As OBJGrp = Nothing

    ''' <summary>
    ''' The group's members; CElementsEditor edits them from the property grid and writes the list
    ''' itself, so the value it hands back is not used.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(CElementsEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Elements() As String
        Get
            ' Produces comma-joined text for display, for example "A, B" for members A and B.
            Dim names() As String = Nothing
            m_object.GroupGetListObjects(names)
            Return String.Join(", ", names)
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Shadowing with Browsable(False) keeps these inherited values out of the grid while still
    ''' returning the base values.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
Public Shadows ReadOnly Property Maximize() As Boolean
        Get
            Return MyBase.Maximize
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
Public Shadows ReadOnly Property X() As Integer
        Get
            Return MyBase.X
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Y() As Integer
        Get
            Return MyBase.Y
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Delai_App() As String
        Get
            Return MyBase.Delai_App
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Delai_DisApp() As String
        Get
            Return MyBase.Delai_DisApp
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Effect() As String
        Get
            Return MyBase.Effect
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Link() As CLink
        Get
            Return MyBase.Link
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property ToolTip() As String
        Get
            Return MyBase.ToolTip
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Event_Action() As String
        Get
            Return MyBase.Event_Action
        End Get
    End Property

End Class
